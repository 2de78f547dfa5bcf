' Copies the rows the user selected in the search grid back to the screen that opened the search,
' choosing that screen by the string in Variaveis.frm_Chamou. For most callers it joins each
' selected row's CD_CODIGO with semicolons into one text box on the calling form and sets the
' paired label to "SELEÇÃO MULTIPLA". Two message cases join DS_NOME with spaces instead. Four
' cases insert one database row per selection rather than filling a text box. After the case has
' run, the method raises SelecionarConcluido with the code and description it gathered, which only
' the first two cases fill, and closes the search form; any exception skips both steps and is
' reported through Procedures.Trata_Erros.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.TalsaRo
Imports System.Reflection
Imports nMivorio.ServicosBancarios
Imports nMivorioEmpresarial.Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.IntegracaoDUIMP
Partial Public Class frm_PesqPadrao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles a multi-row pick. The caller must set Variaveis.frm_Chamou before this runs, because
    ''' that string alone selects which form and field receive the result. Rows are visited by index
    ''' from 0 to RowCount - 1, so codes come out in grid order rather than the order the user
    ''' clicked them. Only rows whose own Selected flag is true are used, so a selection made of
    ''' individual cells adds nothing.
    ''' </summary>
    Public Sub Multi_Selecao()
        ' A single Try covers the whole method. If any step throws, such as a non-numeric CLng
        ' input, an empty selection reaching Mid, or a failed INSERT, the event and Me.Close are
        ' skipped and the search form stays open.
        Try

            ' One shared row index, reused by every case's loop below. It is reset by each For
            ' statement, so its starting value of 0 does not matter.
            Dim cont As Integer = 0
            ' Filled only by the first two cases, "frm_Consulta_Estoque_Almoxarifado" and
            ' "frm_Regiao". Every other case writes straight into the calling form's controls, so
            ' this stays "" and the event's "cod" entry is empty for them.
            Dim Codigo_Selecionado As String = ""
            ' Set to "SELEÇÃO MULTIPLA" in the same two cases as soon as one row matches. It
            ' becomes the "desc" entry of the SelecionarConcluido payload.
            Dim Descricao_Selecionado As String = ""
            ' 1 when the authorised payment methods are inserted for a salesman (X_VENDEDOR).
            Dim X_Vendedor As Integer = 0

            ' An empty grid ends the method at once. The status text is not changed, no event is
            ' raised, and the form is not closed, so the user stays on the search screen.
            If (Me.dgv_Pesquisa.RowCount <= 0) Then
                Exit Sub
            End If

            'AJUSTE DO BROKER
            Me.st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            ' Each Case string pairs a calling form with one of its fields. A value that matches
            ' no Case falls through to the RaiseEvent with two empty strings and still closes the
            ' form, so adding a new caller means adding its Case here with exactly the same
            ' spelling it stores in frm_Chamou.
            Select Case Variaveis.frm_Chamou
                Case "frm_Consulta_Estoque_Almoxarifado" ' cONSULTA DE eSTOQUE aLMOXARIFADO POR lOTE Q_1264
                    ' Builds the joined code list in the local variable instead of a control. The
                    ' result reaches the caller only through Variaveis.codigos_Pesquisados and the
                    ' event payload.
                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        ' Rows(cont).Selected is tested for every row, not just visible ones. Any
                        ' row the grid reports as selected counts, including rows scrolled out of
                        ' view.
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            ' Each code is followed by a semicolon, so rows with codes 12, 40 and
                            ' 7 build "12;40;7;" and one separator is left over for the trim
                            ' below.
                            Codigo_Selecionado = Codigo_Selecionado & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            ' Assigned once per matching row with the same text. Its only effect
                            ' is to turn a non-empty value on when at least one row is selected.
                            Descricao_Selecionado = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    ' Drops the last character, which is the trailing semicolon: "12;40;7;" has
                    ' length 9, so Mid(..., 1, 8) gives "12;40;7". With no row selected the text
                    ' is empty, the length passed to Mid is -1, and Mid raises an
                    ' ArgumentException that the Catch below reports.
                    Codigo_Selecionado = Mid(Codigo_Selecionado, 1, Len(Codigo_Selecionado) - 1)
                    'AJUSTE DO BROKER
                    Variaveis.codigos_Pesquisados = Codigo_Selecionado


                Case "frm_Regiao"
                    ' Same join as the previous case, but nothing is written to Variaveis. The
                    ' caller gets the codes only from the "cod" key of SelecionarConcluido.
                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            Codigo_Selecionado = Codigo_Selecionado & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            Descricao_Selecionado = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont
                    ' Same trailing-semicolon removal. An empty selection makes Mid throw here
                    ' too, before the Tab keystroke is sent.
                    Codigo_Selecionado = Mid(Codigo_Selecionado, 1, Len(Codigo_Selecionado) - 1)
                    ' SendKeys.Send queues a Tab keystroke and returns without waiting. Whichever
                    ' window is active when the key is processed receives it, not necessarily this
                    ' form.
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Materiais_Manutencao_Estoque_Auditado_Marca"
                    ' The target text box is cleared first so that earlier content is not kept.
                    ' The loop then appends to the control's Text directly, so each append raises
                    ' that box's TextChanged on the calling form once per selected row, plus once
                    ' for this clear and once for the trim.
                    frm_Materiais_Manutencao_Estoque_Auditado.txt_Marca.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            ' Appends into frm_Materiais_Manutencao_Estoque_Auditado.txt_Marca
                            ' with a semicolon after each code, in the same way as the local join
                            ' above.
                            frm_Materiais_Manutencao_Estoque_Auditado.txt_Marca.Text = frm_Materiais_Manutencao_Estoque_Auditado.txt_Marca.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            ' The label is updated only when a row matches. With no rows selected
                            ' it keeps its old text, but Mid then throws before the method can go
                            ' on.
                            frm_Materiais_Manutencao_Estoque_Auditado.lbl_Marca.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    ' Trailing separator removal done in place on the calling form's text box, so
                    ' it raises one more TextChanged with the final "a;b;c" form.
                    frm_Materiais_Manutencao_Estoque_Auditado.txt_Marca.Text = Mid(frm_Materiais_Manutencao_Estoque_Auditado.txt_Marca.Text, 1, Len(frm_Materiais_Manutencao_Estoque_Auditado.txt_Marca.Text) - 1)
                    ' Provider_Erro is called with an empty message and the label lbl_Marca as its
                    ' control. Later cases pass the text box instead, so keep this pairing in mind
                    ' when matching where the error icon sits.
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Manutencao_Estoque_Auditado.lbl_Marca, "", ErrorIconAlignment.MiddleLeft)
                    ' Moves input on with a Tab once the field holds its final value. This comes
                    ' before SelecionarConcluido and Me.Close run below.
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Materiais_Atualiza_Estoque_Minimo_Filial_Tipo_Orcamento"
                    ' Tipo_Orcamento on the minimum-stock screen follows the clear, append, trim
                    ' pattern. Provider_Erro here also receives the label lbl_Tipo_Orcamento
                    ' rather than the text box.
                    frm_Materiais_Atualiza_Estoque_Minimo_Filial.txt_Tipo_Orcamento.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Materiais_Atualiza_Estoque_Minimo_Filial.txt_Tipo_Orcamento.Text = frm_Materiais_Atualiza_Estoque_Minimo_Filial.txt_Tipo_Orcamento.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Materiais_Atualiza_Estoque_Minimo_Filial.lbl_Tipo_Orcamento.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Materiais_Atualiza_Estoque_Minimo_Filial.txt_Tipo_Orcamento.Text = Mid(frm_Materiais_Atualiza_Estoque_Minimo_Filial.txt_Tipo_Orcamento.Text, 1, Len(frm_Materiais_Atualiza_Estoque_Minimo_Filial.txt_Tipo_Orcamento.Text) - 1)
                    ' As in the Marca case above, the empty message is attached to
                    ' lbl_Tipo_Orcamento, with the icon aligned MiddleLeft.
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Atualiza_Estoque_Minimo_Filial.lbl_Tipo_Orcamento, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_Classificacao_Material" 'frm_Rel_Faturamento
                    ' frm_Rel_Faturamento has many multi-select fields handled by separate Cases
                    ' below (Classificacao_Material, Tipo_Pedido, Departamento, Obra, Rota and
                    ' more). Each Case writes only its own text box and label, so picking one
                    ' field leaves the others untouched.
                    frm_Rel_Faturamento.txt_Classificacao_Material.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_Classificacao_Material.Text = frm_Rel_Faturamento.txt_Classificacao_Material.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_Classificacao_Material.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Faturamento.txt_Classificacao_Material.Text = Mid(frm_Rel_Faturamento.txt_Classificacao_Material.Text, 1, Len(frm_Rel_Faturamento.txt_Classificacao_Material.Text) - 1)
                    ' The label lbl_Classificacao_Material, not the text box, is the control given
                    ' to Provider_Erro in this case.
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.lbl_Classificacao_Material, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_Tipo_Pedido" 'frm_Rel_Faturamento
                    ' Tipo_Pedido field of the billing report, filled with semicolon-joined
                    ' CD_CODIGO values. Provider_Erro again receives the label.
                    frm_Rel_Faturamento.txt_Tipo_Pedido.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_Tipo_Pedido.Text = frm_Rel_Faturamento.txt_Tipo_Pedido.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_Tipo_Pedido.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Faturamento.txt_Tipo_Pedido.Text = Mid(frm_Rel_Faturamento.txt_Tipo_Pedido.Text, 1, Len(frm_Rel_Faturamento.txt_Tipo_Pedido.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.lbl_Tipo_Pedido, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_Departamento" 'frm_Rel_Faturamento
                    ' Departamento field of the billing report. Its Provider_Erro call also
                    ' targets lbl_Departamento rather than txt_Departamento.
                    frm_Rel_Faturamento.txt_Departamento.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_Departamento.Text = frm_Rel_Faturamento.txt_Departamento.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_Departamento.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Faturamento.txt_Departamento.Text = Mid(frm_Rel_Faturamento.txt_Departamento.Text, 1, Len(frm_Rel_Faturamento.txt_Departamento.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.lbl_Departamento, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Financeiro_Historicos"
                    ' Historico filter of the financial report. Same pattern; the empty message
                    ' again goes to the label lbl_Historico.
                    frm_Rel_Financeiro.txt_Historico.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Financeiro.txt_Historico.Text = frm_Rel_Financeiro.txt_Historico.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Financeiro.lbl_Historico.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Financeiro.txt_Historico.Text = Mid(frm_Rel_Financeiro.txt_Historico.Text, 1, Len(frm_Rel_Financeiro.txt_Historico.Text) - 1)
                    ' The last case in this run of cases that attach the Provider_Erro message to
                    ' a label; from Conferencia_Estoque onward the text box itself is passed.
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Financeiro.lbl_Historico, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Contabil_Historicos" 'Historico
                    ' Historico filter of the accounting report. It has a separate Case from the
                    ' financial one above because it writes frm_Rel_Contabil's controls.
                    frm_Rel_Contabil.txt_Historico.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Contabil.txt_Historico.Text = frm_Rel_Contabil.txt_Historico.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Contabil.lbl_Historico.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Contabil.txt_Historico.Text = Mid(frm_Rel_Contabil.txt_Historico.Text, 1, Len(frm_Rel_Contabil.txt_Historico.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Contabil.lbl_Historico, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Materiais_Conferencia_Estoque_Marca"
                    ' Marca filter on the stock check screen. From here on, Provider_Erro is given
                    ' the text box (txt_Marca) rather than the label.
                    frm_Materiais_Conferencia_Estoque.txt_Marca.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Materiais_Conferencia_Estoque.txt_Marca.Text = frm_Materiais_Conferencia_Estoque.txt_Marca.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Materiais_Conferencia_Estoque.lbl_Marca.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Materiais_Conferencia_Estoque.txt_Marca.Text = Mid(frm_Materiais_Conferencia_Estoque.txt_Marca.Text, 1, Len(frm_Materiais_Conferencia_Estoque.txt_Marca.Text) - 1)
                    ' Empty message tied to txt_Marca, so any icon earlier set on that box by the
                    ' calling form is handled through the same control the user types into.
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Conferencia_Estoque.txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_NFe_Status_NFe"
                    ' Status_NFe field of the NFe report. It is separate from the
                    ' "frm_Rel_NFe_Status" Case further down, which fills txt_Status on the same
                    ' form.
                    frm_Rel_NFe.txt_Status_NFe.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_NFe.txt_Status_NFe.Text = frm_Rel_NFe.txt_Status_NFe.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_NFe.lbl_Status_NFe.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_NFe.txt_Status_NFe.Text = Mid(frm_Rel_NFe.txt_Status_NFe.Text, 1, Len(frm_Rel_NFe.txt_Status_NFe.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_NFe.txt_Status_NFe, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Materiais_Obras" 'frm_Rel_Materiais
                    ' Obra filter of the materials report. Selected codes are joined with ";" and
                    ' the trailing separator is cut off after the loop.
                    frm_Rel_Materiais.txt_Obra.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Materiais.txt_Obra.Text = frm_Rel_Materiais.txt_Obra.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Materiais.lbl_Obra.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Materiais.txt_Obra.Text = Mid(frm_Rel_Materiais.txt_Obra.Text, 1, Len(frm_Rel_Materiais.txt_Obra.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Materiais.txt_Obra, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_Tipo_Atendimento" 'frm_Rel_Faturamento
                    ' Tipo_Atendimento filter of the billing report, with the same clear, append
                    ' and trim steps.
                    frm_Rel_Faturamento.txt_Tipo_Atendimento.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_Tipo_Atendimento.Text = frm_Rel_Faturamento.txt_Tipo_Atendimento.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_Tipo_Atendimento.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Faturamento.txt_Tipo_Atendimento.Text = Mid(frm_Rel_Faturamento.txt_Tipo_Atendimento.Text, 1, Len(frm_Rel_Faturamento.txt_Tipo_Atendimento.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Tipo_Atendimento, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Contabil_Obras"
                    ' Obra filter of the accounting report. Codes from the grid's CD_CODIGO column
                    ' go into frm_Rel_Contabil.txt_Obra.
                    frm_Rel_Contabil.txt_Obra.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Contabil.txt_Obra.Text = frm_Rel_Contabil.txt_Obra.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Contabil.lbl_Obra.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Contabil.txt_Obra.Text = Mid(frm_Rel_Contabil.txt_Obra.Text, 1, Len(frm_Rel_Contabil.txt_Obra.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Contabil.txt_Obra, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_Obras"
                    ' Obra filter of the billing report. It is separate from the accounting and
                    ' materials Obra cases because each writes a different form's controls.
                    frm_Rel_Faturamento.txt_Obra.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_Obra.Text = frm_Rel_Faturamento.txt_Obra.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_Obra.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Faturamento.txt_Obra.Text = Mid(frm_Rel_Faturamento.txt_Obra.Text, 1, Len(frm_Rel_Faturamento.txt_Obra.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Obra, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_Rotas"
                    ' Rota filter of the billing report. For example, rows with codes 3 and 5
                    ' leave "3;5" in txt_Rota.
                    frm_Rel_Faturamento.txt_Rota.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_Rota.Text = frm_Rel_Faturamento.txt_Rota.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_Rota.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Faturamento.txt_Rota.Text = Mid(frm_Rel_Faturamento.txt_Rota.Text, 1, Len(frm_Rel_Faturamento.txt_Rota.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Rota, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Compras_Status"
                    ' Status filter of the purchasing report. Its label lbl_Status shows "SELEÇÃO
                    ' MULTIPLA" once a row matches.
                    frm_Rel_Compras.txt_Status.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Compras.txt_Status.Text = frm_Rel_Compras.txt_Status.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Compras.lbl_Status.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Compras.txt_Status.Text = Mid(frm_Rel_Compras.txt_Status.Text, 1, Len(frm_Rel_Compras.txt_Status.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Compras.txt_Status, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Financeiro_Portador"
                    ' Portador filter of the financial report, filled with the semicolon-joined
                    ' codes of the selected rows.
                    frm_Rel_Financeiro.txt_Portador.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Financeiro.txt_Portador.Text = frm_Rel_Financeiro.txt_Portador.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Financeiro.lbl_Portador.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Financeiro.txt_Portador.Text = Mid(frm_Rel_Financeiro.txt_Portador.Text, 1, Len(frm_Rel_Financeiro.txt_Portador.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Financeiro.txt_Portador, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Cadastros_Classificacao"
                    ' Classificacao filter of the registrations report. It is separate from the
                    ' billing Classificacao case further down.
                    frm_Rel_Cadastros.txt_Classificacao.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Cadastros.txt_Classificacao.Text = frm_Rel_Cadastros.txt_Classificacao.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Cadastros.lbl_Classificacao.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Cadastros.txt_Classificacao.Text = Mid(frm_Rel_Cadastros.txt_Classificacao.Text, 1, Len(frm_Rel_Cadastros.txt_Classificacao.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Cadastros.txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Compras_Usuarios"
                    ' Usuario filter of the purchasing report, taken from CD_CODIGO like the other
                    ' code-based cases.
                    frm_Rel_Compras.txt_Usuario.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Compras.txt_Usuario.Text = frm_Rel_Compras.txt_Usuario.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Compras.lbl_Usuario.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Compras.txt_Usuario.Text = Mid(frm_Rel_Compras.txt_Usuario.Text, 1, Len(frm_Rel_Compras.txt_Usuario.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Compras.txt_Usuario, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Cadastros_Usuarios"
                    ' This Case writes txt_Usuario_compromisso and lbl_Usuario_compromisso on
                    ' frm_Rel_Cadastros, not a field called Usuario.
                    frm_Rel_Cadastros.txt_Usuario_compromisso.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Cadastros.txt_Usuario_compromisso.Text = frm_Rel_Cadastros.txt_Usuario_compromisso.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Cadastros.lbl_Usuario_compromisso.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Cadastros.txt_Usuario_compromisso.Text = Mid(frm_Rel_Cadastros.txt_Usuario_compromisso.Text, 1, Len(frm_Rel_Cadastros.txt_Usuario_compromisso.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Cadastros.txt_Usuario_compromisso, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_Classificacao"
                    ' Classificacao filter of the billing report. It is not the same field as
                    ' Classificacao_Material handled near the top.
                    frm_Rel_Faturamento.txt_Classificacao.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_Classificacao.Text = frm_Rel_Faturamento.txt_Classificacao.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_Classificacao.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Faturamento.txt_Classificacao.Text = Mid(frm_Rel_Faturamento.txt_Classificacao.Text, 1, Len(frm_Rel_Faturamento.txt_Classificacao.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_Frete"
                    ' Frete filter of the billing report, using the same clear, append and trim
                    ' sequence.
                    frm_Rel_Faturamento.txt_Frete.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_Frete.Text = frm_Rel_Faturamento.txt_Frete.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_Frete.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Faturamento.txt_Frete.Text = Mid(frm_Rel_Faturamento.txt_Frete.Text, 1, Len(frm_Rel_Faturamento.txt_Frete.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Fiscal_Tipo_Embalagem" 'Tipo de Embalagem
                    ' Tipo_Embalagem filter of the fiscal report. The billing report has its own
                    ' Case for the field of the same name just below.
                    frm_Rel_Fiscal.txt_Tipo_Embalagem.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Fiscal.txt_Tipo_Embalagem.Text = frm_Rel_Fiscal.txt_Tipo_Embalagem.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Fiscal.lbl_Tipo_Embalagem.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Fiscal.txt_Tipo_Embalagem.Text = Mid(frm_Rel_Fiscal.txt_Tipo_Embalagem.Text, 1, Len(frm_Rel_Fiscal.txt_Tipo_Embalagem.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Fiscal.txt_Tipo_Embalagem, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_Tipo_Embalagem" 'Tipo de Embalagem
                    ' Tipo_Embalagem filter of the billing report, filled into
                    ' frm_Rel_Faturamento.txt_Tipo_Embalagem.
                    frm_Rel_Faturamento.txt_Tipo_Embalagem.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_Tipo_Embalagem.Text = frm_Rel_Faturamento.txt_Tipo_Embalagem.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_Tipo_Embalagem.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Faturamento.txt_Tipo_Embalagem.Text = Mid(frm_Rel_Faturamento.txt_Tipo_Embalagem.Text, 1, Len(frm_Rel_Faturamento.txt_Tipo_Embalagem.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Tipo_Embalagem, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_NFe_Status"
                    ' Status filter of the NFe report, written to txt_Status rather than
                    ' txt_Status_NFe.
                    frm_Rel_NFe.txt_Status.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_NFe.txt_Status.Text = frm_Rel_NFe.txt_Status.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_NFe.lbl_Status.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_NFe.txt_Status.Text = Mid(frm_Rel_NFe.txt_Status.Text, 1, Len(frm_Rel_NFe.txt_Status.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_NFe.txt_Status, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_Status"
                    ' Status filter of the billing report. It is separate from the
                    ' Status_Situacao_OS case further down.
                    frm_Rel_Faturamento.txt_Status.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_Status.Text = frm_Rel_Faturamento.txt_Status.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_Status.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Faturamento.txt_Status.Text = Mid(frm_Rel_Faturamento.txt_Status.Text, 1, Len(frm_Rel_Faturamento.txt_Status.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Status, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Financeiro_Tipos"
                    ' Tipo filter of the financial report. Codes go into txt_Tipo and lbl_Tipo is
                    ' set to the multi-selection text.
                    frm_Rel_Financeiro.txt_Tipo.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Financeiro.txt_Tipo.Text = frm_Rel_Financeiro.txt_Tipo.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Financeiro.lbl_Tipo.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Financeiro.txt_Tipo.Text = Mid(frm_Rel_Financeiro.txt_Tipo.Text, 1, Len(frm_Rel_Financeiro.txt_Tipo.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Financeiro.txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Compras_Tipo_Entidade"
                    ' Tipo_entidade filter of the purchasing report. Note the lowercase "entidade"
                    ' in the control names.
                    frm_Rel_Compras.txt_Tipo_entidade.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Compras.txt_Tipo_entidade.Text = frm_Rel_Compras.txt_Tipo_entidade.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Compras.lbl_Tipo_entidade.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Compras.txt_Tipo_entidade.Text = Mid(frm_Rel_Compras.txt_Tipo_entidade.Text, 1, Len(frm_Rel_Compras.txt_Tipo_entidade.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Compras.txt_Tipo_entidade, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_Tipo_Item"
                    ' Tipo_Item filter of the billing report.
                    frm_Rel_Faturamento.txt_Tipo_Item.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_Tipo_Item.Text = frm_Rel_Faturamento.txt_Tipo_Item.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_Tipo_Item.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Faturamento.txt_Tipo_Item.Text = Mid(frm_Rel_Faturamento.txt_Tipo_Item.Text, 1, Len(frm_Rel_Faturamento.txt_Tipo_Item.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Tipo_Item, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_Materiais_Tipos"
                    ' The Case string says Materiais_Tipos, but it fills txt_Tipo and lbl_Tipo on
                    ' frm_Rel_Faturamento.
                    frm_Rel_Faturamento.txt_Tipo.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_Tipo.Text = frm_Rel_Faturamento.txt_Tipo.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_Tipo.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Faturamento.txt_Tipo.Text = Mid(frm_Rel_Faturamento.txt_Tipo.Text, 1, Len(frm_Rel_Faturamento.txt_Tipo.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_Tipo_Entidade"
                    ' Tipo_entidade filter of the billing report, matching the purchasing report
                    ' case above.
                    frm_Rel_Faturamento.txt_Tipo_entidade.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_Tipo_entidade.Text = frm_Rel_Faturamento.txt_Tipo_entidade.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_Tipo_entidade.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Faturamento.txt_Tipo_entidade.Text = Mid(frm_Rel_Faturamento.txt_Tipo_entidade.Text, 1, Len(frm_Rel_Faturamento.txt_Tipo_entidade.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Tipo_entidade, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_Status_Situacao_OS"
                    ' The Case key ends in Status_Situacao_OS, and it writes txt_Status_Situacao
                    ' and lbl_Status_Situacao.
                    frm_Rel_Faturamento.txt_Status_Situacao.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_Status_Situacao.Text = frm_Rel_Faturamento.txt_Status_Situacao.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_Status_Situacao.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Faturamento.txt_Status_Situacao.Text = Mid(frm_Rel_Faturamento.txt_Status_Situacao.Text, 1, Len(frm_Rel_Faturamento.txt_Status_Situacao.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Status_Situacao, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_FrPagto"
                    ' FrPagto filter of the billing report. Several other screens have their own
                    ' FrPagto Case below, each bound to its own form.
                    frm_Rel_Faturamento.txt_FrPagto.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_FrPagto.Text = frm_Rel_Faturamento.txt_FrPagto.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_FrPagto.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Faturamento.txt_FrPagto.Text = Mid(frm_Rel_Faturamento.txt_FrPagto.Text, 1, Len(frm_Rel_Faturamento.txt_FrPagto.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Contabil_FrPagto"
                    ' FrPagto filter of the accounting report, using the same semicolon-joined
                    ' code list.
                    frm_Rel_Contabil.txt_FrPagto.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Contabil.txt_FrPagto.Text = frm_Rel_Contabil.txt_FrPagto.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Contabil.lbl_FrPagto.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Contabil.txt_FrPagto.Text = Mid(frm_Rel_Contabil.txt_FrPagto.Text, 1, Len(frm_Rel_Contabil.txt_FrPagto.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Contabil.txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Financeiro_FrPagto"
                    ' FrPagto filter of the financial report.
                    frm_Rel_Financeiro.txt_FrPagto.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Financeiro.txt_FrPagto.Text = frm_Rel_Financeiro.txt_FrPagto.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Financeiro.lbl_FrPagto.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Financeiro.txt_FrPagto.Text = Mid(frm_Rel_Financeiro.txt_FrPagto.Text, 1, Len(frm_Rel_Financeiro.txt_FrPagto.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Financeiro.txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Fiscal_FrPagto"
                    ' FrPagto filter of the fiscal report.
                    frm_Rel_Fiscal.txt_FrPagto.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Fiscal.txt_FrPagto.Text = frm_Rel_Fiscal.txt_FrPagto.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Fiscal.lbl_FrPagto.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Fiscal.txt_FrPagto.Text = Mid(frm_Rel_Fiscal.txt_FrPagto.Text, 1, Len(frm_Rel_Fiscal.txt_FrPagto.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Fiscal.txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Financeiro_Baixa_Titulos_FrPagto"
                    ' FrPagto field of the title settlement screen. Unlike the report screens,
                    ' this one is frm_Financeiro_Baixa_Titulos, which also has Grupos, Carteira
                    ' and CarteiraParcela cases below.
                    frm_Financeiro_Baixa_Titulos.txt_FrPagto.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Financeiro_Baixa_Titulos.txt_FrPagto.Text = frm_Financeiro_Baixa_Titulos.txt_FrPagto.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Financeiro_Baixa_Titulos.lbl_FrPagto.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Financeiro_Baixa_Titulos.txt_FrPagto.Text = Mid(frm_Financeiro_Baixa_Titulos.txt_FrPagto.Text, 1, Len(frm_Financeiro_Baixa_Titulos.txt_FrPagto.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Baixa_Titulos.txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Cadastros_Tipos"
                    ' Tipo filter of the registrations report.
                    frm_Rel_Cadastros.txt_Tipo.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Cadastros.txt_Tipo.Text = frm_Rel_Cadastros.txt_Tipo.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Cadastros.lbl_Tipo.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Cadastros.txt_Tipo.Text = Mid(frm_Rel_Cadastros.txt_Tipo.Text, 1, Len(frm_Rel_Cadastros.txt_Tipo.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Cadastros.txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Financeiro_Baixa_Titulos_Grupos"
                    ' Grupo field of the title settlement screen. The Case key uses the plural
                    ' "Grupos", while the controls are txt_Grupo and lbl_Grupo.
                    frm_Financeiro_Baixa_Titulos.txt_Grupo.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Financeiro_Baixa_Titulos.txt_Grupo.Text = frm_Financeiro_Baixa_Titulos.txt_Grupo.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Financeiro_Baixa_Titulos.lbl_Grupo.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Financeiro_Baixa_Titulos.txt_Grupo.Text = Mid(frm_Financeiro_Baixa_Titulos.txt_Grupo.Text, 1, Len(frm_Financeiro_Baixa_Titulos.txt_Grupo.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Baixa_Titulos.txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Compras_Grupos"
                    ' For the purchasing report the "Grupos" key fills txt_Grupo_Entidade and
                    ' lbl_Grupo_Entidade.
                    frm_Rel_Compras.txt_Grupo_Entidade.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Compras.txt_Grupo_Entidade.Text = frm_Rel_Compras.txt_Grupo_Entidade.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Compras.lbl_Grupo_Entidade.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Compras.txt_Grupo_Entidade.Text = Mid(frm_Rel_Compras.txt_Grupo_Entidade.Text, 1, Len(frm_Rel_Compras.txt_Grupo_Entidade.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Compras.txt_Grupo_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Cadastros_Grupos"
                    ' Grupo_Entidade filter of the registrations report, with the same pattern as
                    ' the purchasing case.
                    frm_Rel_Cadastros.txt_Grupo_Entidade.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Cadastros.txt_Grupo_Entidade.Text = frm_Rel_Cadastros.txt_Grupo_Entidade.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Cadastros.lbl_Grupo_Entidade.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Cadastros.txt_Grupo_Entidade.Text = Mid(frm_Rel_Cadastros.txt_Grupo_Entidade.Text, 1, Len(frm_Rel_Cadastros.txt_Grupo_Entidade.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Cadastros.txt_Grupo_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_Grupos"
                    ' Grupo_Entidade filter of the billing report.
                    frm_Rel_Faturamento.txt_Grupo_Entidade.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_Grupo_Entidade.Text = frm_Rel_Faturamento.txt_Grupo_Entidade.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_Grupo_Entidade.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Faturamento.txt_Grupo_Entidade.Text = Mid(frm_Rel_Faturamento.txt_Grupo_Entidade.Text, 1, Len(frm_Rel_Faturamento.txt_Grupo_Entidade.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Grupo_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Notas_Faturamento_Dinamico_Grupos"
                    ' For frm_Notas_Faturamento_Dinamico the text box is txt_Grupo, but the label
                    ' updated inside the loop is lbl_Grupo_Entidade.
                    frm_Notas_Faturamento_Dinamico.txt_Grupo.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Notas_Faturamento_Dinamico.txt_Grupo.Text = frm_Notas_Faturamento_Dinamico.txt_Grupo.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            ' Label and text box have different stems here (Grupo_Entidade versus
                            ' Grupo), so renaming either control means updating both lines.
                            frm_Notas_Faturamento_Dinamico.lbl_Grupo_Entidade.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Notas_Faturamento_Dinamico.txt_Grupo.Text = Mid(frm_Notas_Faturamento_Dinamico.txt_Grupo.Text, 1, Len(frm_Notas_Faturamento_Dinamico.txt_Grupo.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Notas_Faturamento_Dinamico.txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Outras_Notas_Dinamico_Grupos"
                    ' Same txt_Grupo and lbl_Grupo_Entidade pairing, but on
                    ' frm_Outras_Notas_Dinamico.
                    frm_Outras_Notas_Dinamico.txt_Grupo.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Outras_Notas_Dinamico.txt_Grupo.Text = frm_Outras_Notas_Dinamico.txt_Grupo.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Outras_Notas_Dinamico.lbl_Grupo_Entidade.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Outras_Notas_Dinamico.txt_Grupo.Text = Mid(frm_Outras_Notas_Dinamico.txt_Grupo.Text, 1, Len(frm_Outras_Notas_Dinamico.txt_Grupo.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Outras_Notas_Dinamico.txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Compras_Marca"
                    ' Marca filter of the purchasing report. In this and the next three Marca
                    ' cases, Provider_Erro runs before the trailing semicolon is removed.
                    frm_Rel_Compras.txt_Marca.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Compras.txt_Marca.Text = frm_Rel_Compras.txt_Marca.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Compras.lbl_Marca.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    ' Called while txt_Marca still ends with ";". The trim on the next line
                    ' changes only the text, not the control passed here, so the swapped order
                    ' leaves the same end state.
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Compras.txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                    ' With an empty selection this Mid call throws after Provider_Erro has already
                    ' run, so that call's effect stays in place while the event and close are
                    ' skipped.
                    frm_Rel_Compras.txt_Marca.Text = Mid(frm_Rel_Compras.txt_Marca.Text, 1, Len(frm_Rel_Compras.txt_Marca.Text) - 1)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Fiscal_Marca"
                    ' Marca filter of the fiscal report, with Provider_Erro called before the trim
                    ' as in the purchasing case.
                    frm_Rel_Fiscal.txt_Marca.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Fiscal.txt_Marca.Text = frm_Rel_Fiscal.txt_Marca.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Fiscal.lbl_Marca.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Fiscal.txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                    frm_Rel_Fiscal.txt_Marca.Text = Mid(frm_Rel_Fiscal.txt_Marca.Text, 1, Len(frm_Rel_Fiscal.txt_Marca.Text) - 1)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_Marca"
                    ' Marca filter of the billing report, with the same order of Provider_Erro and
                    ' then trim.
                    frm_Rel_Faturamento.txt_Marca.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_Marca.Text = frm_Rel_Faturamento.txt_Marca.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_Marca.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                    frm_Rel_Faturamento.txt_Marca.Text = Mid(frm_Rel_Faturamento.txt_Marca.Text, 1, Len(frm_Rel_Faturamento.txt_Marca.Text) - 1)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_Marca_Equipamento"
                    ' Marca_Equipamento filter of the billing report. It is separate from the
                    ' plain Marca field above.
                    frm_Rel_Faturamento.txt_Marca_Equipamento.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_Marca_Equipamento.Text = frm_Rel_Faturamento.txt_Marca_Equipamento.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_Marca_Equipamento.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Marca_Equipamento, "", ErrorIconAlignment.MiddleLeft)
                    frm_Rel_Faturamento.txt_Marca_Equipamento.Text = Mid(frm_Rel_Faturamento.txt_Marca_Equipamento.Text, 1, Len(frm_Rel_Faturamento.txt_Marca_Equipamento.Text) - 1)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Materiais_Classificacao"
                    ' Classificacao filter of the materials report. It is the last case here where
                    ' Provider_Erro comes before Mid.
                    frm_Rel_Materiais.txt_Classificacao.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Materiais.txt_Classificacao.Text = frm_Rel_Materiais.txt_Classificacao.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Materiais.lbl_Classificacao.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Materiais.txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
                    frm_Rel_Materiais.txt_Classificacao.Text = Mid(frm_Rel_Materiais.txt_Classificacao.Text, 1, Len(frm_Rel_Materiais.txt_Classificacao.Text) - 1)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Notas_Faturamento_Mensagem"
                    ' This message case puts text, not codes, into the invoice observation box. It
                    ' clears txt_OBS first, so any observation typed earlier is replaced by the
                    ' selected messages.
                    frm_Notas_Faturamento.txt_OBS.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            ' Reads the DS_NOME column and follows each value with a space instead
                            ' of a semicolon. Messages "A" and "B" build "A B ", and no label is
                            ' updated in this case.
                            frm_Notas_Faturamento.txt_OBS.Text = frm_Notas_Faturamento.txt_OBS.Text & dgv_Pesquisa.Rows(cont).Cells.Item("DS_NOME").Value & " "
                        End If
                    Next cont

                    ' Removing one character strips only the final space, leaving "A B". Spaces
                    ' inside the messages are kept. An empty selection makes Mid throw here just
                    ' as in the code cases.
                    frm_Notas_Faturamento.txt_OBS.Text = Mid(frm_Notas_Faturamento.txt_OBS.Text, 1, Len(frm_Notas_Faturamento.txt_OBS.Text) - 1)
                    ' No Provider_Erro call is made for txt_OBS before the Tab keystroke, unlike
                    ' most code cases.
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Outras_Notas_Mensagem"
                    ' Same message join for the other-notes screen: DS_NOME values separated by
                    ' single spaces replace the contents of frm_Outras_Notas.txt_OBS.
                    frm_Outras_Notas.txt_OBS.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Outras_Notas.txt_OBS.Text = frm_Outras_Notas.txt_OBS.Text & dgv_Pesquisa.Rows(cont).Cells.Item("DS_NOME").Value & " "
                        End If
                    Next cont

                    frm_Outras_Notas.txt_OBS.Text = Mid(frm_Outras_Notas.txt_OBS.Text, 1, Len(frm_Outras_Notas.txt_OBS.Text) - 1)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Financeiro_Regiao"
                    ' Regiao filter of the financial report. It goes to a text box on the report
                    ' form, while the "frm_Regiao" case at the top keeps codes in the local
                    ' variable.
                    frm_Rel_Financeiro.txt_Regiao.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Financeiro.txt_Regiao.Text = frm_Rel_Financeiro.txt_Regiao.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Financeiro.lbl_Regiao.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Financeiro.txt_Regiao.Text = Mid(frm_Rel_Financeiro.txt_Regiao.Text, 1, Len(frm_Rel_Financeiro.txt_Regiao.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Financeiro.txt_Regiao, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_Regiao"
                    ' Regiao filter of the billing report.
                    frm_Rel_Faturamento.txt_Regiao.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_Regiao.Text = frm_Rel_Faturamento.txt_Regiao.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_Regiao.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Faturamento.txt_Regiao.Text = Mid(frm_Rel_Faturamento.txt_Regiao.Text, 1, Len(frm_Rel_Faturamento.txt_Regiao.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Regiao, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Materiais_Status"
                    ' Status filter of the materials report.
                    frm_Rel_Materiais.txt_Status.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Materiais.txt_Status.Text = frm_Rel_Materiais.txt_Status.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Materiais.lbl_Status.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Materiais.txt_Status.Text = Mid(frm_Rel_Materiais.txt_Status.Text, 1, Len(frm_Rel_Materiais.txt_Status.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Materiais.txt_Status, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Faturamento_Carteira"
                    ' Carteira filter of the billing report.
                    frm_Rel_Faturamento.txt_Carteira.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Faturamento.txt_Carteira.Text = frm_Rel_Faturamento.txt_Carteira.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Faturamento.lbl_Carteira.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Faturamento.txt_Carteira.Text = Mid(frm_Rel_Faturamento.txt_Carteira.Text, 1, Len(frm_Rel_Faturamento.txt_Carteira.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Financeiro_Carteira_Parcela"
                    ' Carteira_Parcela filter of the financial report. It is separate from the
                    ' Carteira field handled by the next case.
                    frm_Rel_Financeiro.txt_Carteira_Parcela.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Financeiro.txt_Carteira_Parcela.Text = frm_Rel_Financeiro.txt_Carteira_Parcela.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Financeiro.lbl_Carteira_Parcela.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Financeiro.txt_Carteira_Parcela.Text = Mid(frm_Rel_Financeiro.txt_Carteira_Parcela.Text, 1, Len(frm_Rel_Financeiro.txt_Carteira_Parcela.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Financeiro.txt_Carteira_Parcela, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Financeiro_Carteira"
                    ' Carteira filter of the financial report.
                    frm_Rel_Financeiro.txt_Carteira.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Financeiro.txt_Carteira.Text = frm_Rel_Financeiro.txt_Carteira.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Financeiro.lbl_Carteira.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Financeiro.txt_Carteira.Text = Mid(frm_Rel_Financeiro.txt_Carteira.Text, 1, Len(frm_Rel_Financeiro.txt_Carteira.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Financeiro.txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Contabil_Carteira"
                    ' Carteira filter of the accounting report.
                    frm_Rel_Contabil.txt_Carteira.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Contabil.txt_Carteira.Text = frm_Rel_Contabil.txt_Carteira.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Contabil.lbl_Carteira.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Contabil.txt_Carteira.Text = Mid(frm_Rel_Contabil.txt_Carteira.Text, 1, Len(frm_Rel_Contabil.txt_Carteira.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Contabil.txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Fiscal_Carteira"
                    ' Carteira filter of the fiscal report.
                    frm_Rel_Fiscal.txt_Carteira.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Fiscal.txt_Carteira.Text = frm_Rel_Fiscal.txt_Carteira.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Fiscal.lbl_Carteira.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Fiscal.txt_Carteira.Text = Mid(frm_Rel_Fiscal.txt_Carteira.Text, 1, Len(frm_Rel_Fiscal.txt_Carteira.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Fiscal.txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Financeiro_Baixa_Titulos_Carteira"
                    ' Carteira field of the title settlement screen, alongside its FrPagto and
                    ' Grupo cases above.
                    frm_Financeiro_Baixa_Titulos.txt_Carteira.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Financeiro_Baixa_Titulos.txt_Carteira.Text = frm_Financeiro_Baixa_Titulos.txt_Carteira.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Financeiro_Baixa_Titulos.lbl_Carteira.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Financeiro_Baixa_Titulos.txt_Carteira.Text = Mid(frm_Financeiro_Baixa_Titulos.txt_Carteira.Text, 1, Len(frm_Financeiro_Baixa_Titulos.txt_Carteira.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Baixa_Titulos.txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Financeiro_Baixa_Titulos_CarteiraParcela"
                    ' CarteiraParcela on the settlement screen uses controls without underscores
                    ' (txtCarteiraParcela and lblCarteiraParcela), unlike the other fields of that
                    ' form.
                    frm_Financeiro_Baixa_Titulos.txtCarteiraParcela.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Financeiro_Baixa_Titulos.txtCarteiraParcela.Text = frm_Financeiro_Baixa_Titulos.txtCarteiraParcela.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Financeiro_Baixa_Titulos.lblCarteiraParcela.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    ' TrimEnd(";"c) removes trailing semicolons instead of cutting a fixed single
                    ' character. With no selection the box stays "" and no exception is raised, so
                    ' this case goes on to Provider_Erro, the Tab and the event even when nothing
                    ' was picked.
                    frm_Financeiro_Baixa_Titulos.txtCarteiraParcela.Text = frm_Financeiro_Baixa_Titulos.txtCarteiraParcela.Text.TrimEnd(";"c)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Baixa_Titulos.txtCarteiraParcela, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Financeiro_Agrupamento_Fatura_Carteira"
                    ' Carteira field of the invoice grouping screen, which also has a FrPagto case
                    ' further down.
                    frm_Financeiro_Agrupamento_Fatura.txt_Carteira.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Financeiro_Agrupamento_Fatura.txt_Carteira.Text = frm_Financeiro_Agrupamento_Fatura.txt_Carteira.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Financeiro_Agrupamento_Fatura.lbl_Carteira.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Financeiro_Agrupamento_Fatura.txt_Carteira.Text = Mid(frm_Financeiro_Agrupamento_Fatura.txt_Carteira.Text, 1, Len(frm_Financeiro_Agrupamento_Fatura.txt_Carteira.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Agrupamento_Fatura.txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Financeiro_Moeda"
                    ' Moeda filter of the financial report.
                    frm_Rel_Financeiro.txt_Moeda.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Rel_Financeiro.txt_Moeda.Text = frm_Rel_Financeiro.txt_Moeda.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Rel_Financeiro.lbl_Moeda.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Rel_Financeiro.txt_Moeda.Text = Mid(frm_Rel_Financeiro.txt_Moeda.Text, 1, Len(frm_Rel_Financeiro.txt_Moeda.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Financeiro.txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Rel_Materiais_Tipos"
                    ' The key names Rel_Materiais_Tipos, but the controls filled are txt_Tipo and
                    ' lbl_Tipo on frm_Materiais.
                    frm_Materiais.txt_Tipo.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Materiais.txt_Tipo.Text = frm_Materiais.txt_Tipo.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Materiais.lbl_Tipo.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Materiais.txt_Tipo.Text = Mid(frm_Materiais.txt_Tipo.Text, 1, Len(frm_Materiais.txt_Tipo.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais.txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Materiais_Forma_Pagamento_Autorizada_FrPagto"

                    'Busca Código do Item
                    Dim wCodigoItem As String = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS", "CD_MATERIAL = " & CLng(frm_Materiais_Forma_Pagamento_Autorizada.ed_Entidade.Text))

                    ' Unlike the text-box cases, this one writes to the database. wCodigoItem
                    ' starts from the value Busca_MaxItem returned for the material number in
                    ' ed_Entidade; CLng on that text throws before any insert if it is not
                    ' numeric.
                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            ' Runs one INSERT per selected row. The material, item number, current
                            ' user (twice), payment-method code and two GETDATE() timestamps are
                            ' concatenated into the statement. The material number and
                            ' payment-method code pass through CLng first, so text that is not a
                            ' whole number raises before that row's insert.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS " &
                                "(    CD_MATERIAL, " &
                                "                                                      CD_ITEM, " &
                                "         CD_USUARIO, " &
                                "            CD_USUARIOAT, " &
                                "          CD_FORMA_PAGAMENTO, " &
                                "                                         DT_CADASTRO, DT_ATUALIZACAO) VALUES" &
                                "                                                    (" & CLng(frm_Materiais_Forma_Pagamento_Autorizada.ed_Entidade.Text) & ", " & wCodigoItem & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & CLng(dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value) & ", GETDATE(),   GETDATE())")
                            ' wCodigoItem is a String, so += 1 converts it to a number, adds one
                            ' and stores the result back as text. If Busca_MaxItem gave "4", rows
                            ' get CD_ITEM 4, 5 and 6. A non-numeric value would throw here, after
                            ' the first row has already been inserted.
                            wCodigoItem += 1
                        End If
                    Next cont

                    ' Set after the loop without checking how many rows were inserted. With
                    ' nothing selected no INSERT runs, yet the label still reads "SELEÇÃO
                    ' MULTIPLA" and no exception occurs, because this case has no Mid trim.
                    frm_Materiais_Forma_Pagamento_Autorizada.lbl_FrPagto.Text = "SELEÇÃO MULTIPLA"
                    ' txt_FrPagto is neither filled nor cleared in this case. Only Provider_Erro
                    ' touches it, with an empty message.
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Forma_Pagamento_Autorizada.txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Entidades_Forma_Pagamento_Autorizada_FrPagto"

                    'Busca Código do Item
                    Dim wCodigoItem As String = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS", "CD_ENTIDADE = " & CLng(frm_Entidades_Forma_Pagamento_Autorizada.ed_Entidade.Text))
                    ' The exact caption "Vendedor" on lab_Entidade switches the inserted
                    ' X_VENDEDOR value from 0 to 1. Any other caption leaves 0, and the choice
                    ' applies to every row inserted in this call.
                    If frm_Entidades_Forma_Pagamento_Autorizada.lab_Entidade.Text = "Vendedor" Then
                        X_Vendedor = 1
                    End If
                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            ' Same per-row INSERT as the materials case, with X_Vendedor added
                            ' before the timestamps. CD_ENTIDADE comes from ed_Entidade through
                            ' CLng.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS " &
                                "(    CD_ENTIDADE, " &
                                "                                                      CD_ITEM, " &
                                "         CD_USUARIO, " &
                                "            CD_USUARIOAT, " &
                                "          CD_FORMA_PAGAMENTO, " &
                                "                                             X_VENDEDOR,     DT_CADASTRO, DT_ATUALIZACAO) VALUES" &
                                "                                                    (" & CLng(frm_Entidades_Forma_Pagamento_Autorizada.ed_Entidade.Text) & ", " & wCodigoItem & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & CLng(dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value) & ", " & X_Vendedor & ", GETDATE(),   GETDATE())")

                            ' Same string-to-number increment of the item number, so each selected
                            ' payment method gets its own consecutive CD_ITEM for this entity.
                            wCodigoItem += 1
                        End If
                    Next cont

                    ' As with the materials case, the label is set even when the loop inserted
                    ' nothing, and the text box itself is left unchanged.
                    frm_Entidades_Forma_Pagamento_Autorizada.lbl_FrPagto.Text = "SELEÇÃO MULTIPLA"
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Entidades_Forma_Pagamento_Autorizada.txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Financeiro_Agrupamento_Fatura_FrPagto"
                    ' The invoice grouping screen's FrPagto field goes back to the text-box
                    ' pattern, with clear, append and a Mid trim that throws on an empty
                    ' selection.
                    frm_Financeiro_Agrupamento_Fatura.txt_FrPagto.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Financeiro_Agrupamento_Fatura.txt_FrPagto.Text = frm_Financeiro_Agrupamento_Fatura.txt_FrPagto.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Financeiro_Agrupamento_Fatura.lbl_FrPagto.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Financeiro_Agrupamento_Fatura.txt_FrPagto.Text = Mid(frm_Financeiro_Agrupamento_Fatura.txt_FrPagto.Text, 1, Len(frm_Financeiro_Agrupamento_Fatura.txt_FrPagto.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Agrupamento_Fatura.txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Carteira_Forma_Pagamento_Vinculada_FrPagto"

                    'Busca Código do Item
                    Dim wCodigoItem As String = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA", "CD_CARTEIRA = " & CLng(frm_Carteira_Forma_Pagamento_Vinculada.ed_Carteira.Text))

                    ' Links payment methods to a wallet. CD_ITEM numbering starts from
                    ' Busca_MaxItem filtered by the CD_CARTEIRA parsed from ed_Carteira, so a
                    ' non-numeric wallet code stops the method before any insert.
                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            ' One INSERT per selected row into the wallet link table, with the
                            ' wallet from ed_Carteira and the payment-method code from the row's
                            ' CD_CODIGO, both converted with CLng.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA " &
                                "(    CD_CARTEIRA, " &
                                "                                                    CD_ITEM, " &
                                "         CD_USUARIO, " &
                                "            CD_USUARIOAT, " &
                                "          CD_FORMA_PAGAMENTO, " &
                                "                                         DT_CADASTRO, DT_ATUALIZACAO) VALUES" &
                                "                                                             (" & CLng(frm_Carteira_Forma_Pagamento_Vinculada.ed_Carteira.Text) & ", " & wCodigoItem & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & CLng(dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value) & ", GETDATE(),   GETDATE())")
                            ' Item numbers go up by one per inserted row. For example, a starting
                            ' "1" with two rows selected writes 1 and 2.
                            wCodigoItem += 1
                        End If
                    Next cont

                    ' The label changes whatever the number of inserts. txt_FrPagto on this form
                    ' is only passed to Provider_Erro.
                    frm_Carteira_Forma_Pagamento_Vinculada.lbl_FrPagto.Text = "SELEÇÃO MULTIPLA"
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Carteira_Forma_Pagamento_Vinculada.txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Entidades_Carteiras_Autorizada_Carteira"

                    'Busca Código do Item
                    Dim wCodigoItem As String = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_CARTEIRA_AUTORIZADAS", "CD_ENTIDADE = " & CLng(frm_Entidades_Carteiras_Autorizada.ed_Entidade.Text))
                    ' Reuses the method-level X_Vendedor, which starts at 0 on each call. Only
                    ' this case and the entity payment-method case can set it to 1, and only when
                    ' lab_Entidade reads "Vendedor".
                    If frm_Entidades_Carteiras_Autorizada.lab_Entidade.Text = "Vendedor" Then
                        X_Vendedor = 1
                    End If
                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            ' Inserts one authorized wallet per selected row. CD_CARTEIRA here
                            ' comes from the grid's CD_CODIGO, and CD_ENTIDADE from ed_Entidade.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_CARTEIRA_AUTORIZADAS " &
                            "(    CD_ENTIDADE, " &
                            "                                                CD_ITEM, " &
                            "         CD_USUARIO, " &
                            "            CD_USUARIOAT, " &
                            "          CD_CARTEIRA, " &
                            "                                                    X_VENDEDOR,     DT_CADASTRO, DT_ATUALIZACAO) VALUES" &
                            "                                             (" & CLng(frm_Entidades_Carteiras_Autorizada.ed_Entidade.Text) & ", " & wCodigoItem & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & CLng(dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value) & ", " & X_Vendedor & ", GETDATE(),   GETDATE())")

                            ' Consecutive CD_ITEM values for this entity's new wallet rows, using
                            ' the same string increment as the other insert cases.
                            wCodigoItem += 1
                        End If
                    Next cont

                    ' The label is set after the inserts and lbl_Carteira shows the
                    ' multi-selection text, while txt_Carteira is only given an empty
                    ' Provider_Erro message.
                    frm_Entidades_Carteiras_Autorizada.lbl_Carteira.Text = "SELEÇÃO MULTIPLA"
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Entidades_Carteiras_Autorizada.txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Materiais_Promocao_Agrupamento_FrPagto"
                    ' FrPagto field of the promotion grouping screen, using the clear, append and
                    ' trim pattern.
                    frm_Materiais_Promocao_Agrupamento.txt_FrPagto.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Materiais_Promocao_Agrupamento.txt_FrPagto.Text = frm_Materiais_Promocao_Agrupamento.txt_FrPagto.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Materiais_Promocao_Agrupamento.lbl_FrPagto.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Materiais_Promocao_Agrupamento.txt_FrPagto.Text = Mid(frm_Materiais_Promocao_Agrupamento.txt_FrPagto.Text, 1, Len(frm_Materiais_Promocao_Agrupamento.txt_FrPagto.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Promocao_Agrupamento.txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Materiais_Promocao_FrPagto"
                    ' FrPagto field of the promotion screen. It is separate from the grouping
                    ' screen case above.
                    frm_Materiais_Promocao.txt_FrPagto.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Materiais_Promocao.txt_FrPagto.Text = frm_Materiais_Promocao.txt_FrPagto.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Materiais_Promocao.lbl_FrPagto.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Materiais_Promocao.txt_FrPagto.Text = Mid(frm_Materiais_Promocao.txt_FrPagto.Text, 1, Len(frm_Materiais_Promocao.txt_FrPagto.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Promocao.txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Financeiro_Manutencao_FrPagto"
                    ' FrPagto field of the financial maintenance screen. This form also has
                    ' Grupos, Moeda and Carteira cases next.
                    frm_Financeiro_Manutencao.txt_FrPagto.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Financeiro_Manutencao.txt_FrPagto.Text = frm_Financeiro_Manutencao.txt_FrPagto.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Financeiro_Manutencao.lbl_FrPagto.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Financeiro_Manutencao.txt_FrPagto.Text = Mid(frm_Financeiro_Manutencao.txt_FrPagto.Text, 1, Len(frm_Financeiro_Manutencao.txt_FrPagto.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Manutencao.txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Financeiro_Manutencao_Grupos"
                    ' Grupo field of the financial maintenance screen.
                    frm_Financeiro_Manutencao.txt_Grupo.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Financeiro_Manutencao.txt_Grupo.Text = frm_Financeiro_Manutencao.txt_Grupo.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Financeiro_Manutencao.lbl_Grupo.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Financeiro_Manutencao.txt_Grupo.Text = Mid(frm_Financeiro_Manutencao.txt_Grupo.Text, 1, Len(frm_Financeiro_Manutencao.txt_Grupo.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Manutencao.txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Financeiro_Manutencao_Moeda"
                    ' Moeda field of the financial maintenance screen.
                    frm_Financeiro_Manutencao.txt_Moeda.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Financeiro_Manutencao.txt_Moeda.Text = frm_Financeiro_Manutencao.txt_Moeda.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Financeiro_Manutencao.lbl_Moeda.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Financeiro_Manutencao.txt_Moeda.Text = Mid(frm_Financeiro_Manutencao.txt_Moeda.Text, 1, Len(frm_Financeiro_Manutencao.txt_Moeda.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Manutencao.txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Financeiro_Manutencao_Carteira"
                    ' Carteira field of the financial maintenance screen.
                    frm_Financeiro_Manutencao.txt_Carteira.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Financeiro_Manutencao.txt_Carteira.Text = frm_Financeiro_Manutencao.txt_Carteira.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Financeiro_Manutencao.lbl_Carteira.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Financeiro_Manutencao.txt_Carteira.Text = Mid(frm_Financeiro_Manutencao.txt_Carteira.Text, 1, Len(frm_Financeiro_Manutencao.txt_Carteira.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Manutencao.txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Materiais_Etiquetas_Marca"
                    ' Marca field of the label printing screen.
                    frm_Materiais_Etiquetas.txt_Marca.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Materiais_Etiquetas.txt_Marca.Text = frm_Materiais_Etiquetas.txt_Marca.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Materiais_Etiquetas.lbl_Marca.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frm_Materiais_Etiquetas.txt_Marca.Text = Mid(frm_Materiais_Etiquetas.txt_Marca.Text, 1, Len(frm_Materiais_Etiquetas.txt_Marca.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Etiquetas.txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frmAcertoFinanceiroPesquisaTitulosChequesCarteira"
                    ' For this form the loop only appends codes, and the label is set once after
                    ' the loop instead.
                    frmAcertoFinanceiroPesquisaTitulosCheques.txt_Carteira.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frmAcertoFinanceiroPesquisaTitulosCheques.txt_Carteira.Text = frmAcertoFinanceiroPesquisaTitulosCheques.txt_Carteira.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                        End If
                    Next cont

                    ' Set before the trim and without checking the selection, so with no rows the
                    ' label already reads "SELEÇÃO MULTIPLA" when the Mid below throws.
                    frmAcertoFinanceiroPesquisaTitulosCheques.lbl_Carteira.Text = "SELEÇÃO MULTIPLA"
                    ' Removes the trailing semicolon. An empty selection throws here, leaving the
                    ' label just set above in place.
                    frmAcertoFinanceiroPesquisaTitulosCheques.txt_Carteira.Text = Mid(frmAcertoFinanceiroPesquisaTitulosCheques.txt_Carteira.Text, 1, Len(frmAcertoFinanceiroPesquisaTitulosCheques.txt_Carteira.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frmAcertoFinanceiroPesquisaTitulosCheques.txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frmAcertoFinanceiroPesquisaTitulosChequesFormaPagamento"
                    ' FormaPagamento key of the same form, which fills txt_FrPagto and sets
                    ' lbl_FrPagto after the loop.
                    frmAcertoFinanceiroPesquisaTitulosCheques.txt_FrPagto.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frmAcertoFinanceiroPesquisaTitulosCheques.txt_FrPagto.Text = frmAcertoFinanceiroPesquisaTitulosCheques.txt_FrPagto.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                        End If
                    Next cont

                    frmAcertoFinanceiroPesquisaTitulosCheques.lbl_FrPagto.Text = "SELEÇÃO MULTIPLA"
                    frmAcertoFinanceiroPesquisaTitulosCheques.txt_FrPagto.Text = Mid(frmAcertoFinanceiroPesquisaTitulosCheques.txt_FrPagto.Text, 1, Len(frmAcertoFinanceiroPesquisaTitulosCheques.txt_FrPagto.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frmAcertoFinanceiroPesquisaTitulosCheques.txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frmAcertoFinanceiroPesquisaTitulosChequesGrupo"
                    ' Grupo key of the same form, again setting the label after the loop rather
                    ' than inside it.
                    frmAcertoFinanceiroPesquisaTitulosCheques.txt_Grupo.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frmAcertoFinanceiroPesquisaTitulosCheques.txt_Grupo.Text = frmAcertoFinanceiroPesquisaTitulosCheques.txt_Grupo.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                        End If
                    Next cont

                    frmAcertoFinanceiroPesquisaTitulosCheques.lbl_Grupo.Text = "SELEÇÃO MULTIPLA"
                    frmAcertoFinanceiroPesquisaTitulosCheques.txt_Grupo.Text = Mid(frmAcertoFinanceiroPesquisaTitulosCheques.txt_Grupo.Text, 1, Len(frmAcertoFinanceiroPesquisaTitulosCheques.txt_Grupo.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frmAcertoFinanceiroPesquisaTitulosCheques.txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frmRelatorioEstoqueLotesSuspensaoTributos_Marca"
                    ' Marca field of the lot report screen. Its controls use the txtMarca and
                    ' lblMarca naming without underscores.
                    frmRelatorioEstoqueLotesSuspensaoTributos.txtMarca.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frmRelatorioEstoqueLotesSuspensaoTributos.txtMarca.Text = frmRelatorioEstoqueLotesSuspensaoTributos.txtMarca.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frmRelatorioEstoqueLotesSuspensaoTributos.lblMarca.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    frmRelatorioEstoqueLotesSuspensaoTributos.txtMarca.Text = Mid(frmRelatorioEstoqueLotesSuspensaoTributos.txtMarca.Text, 1, Len(frmRelatorioEstoqueLotesSuspensaoTributos.txtMarca.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frmRelatorioEstoqueLotesSuspensaoTributos.txtMarca, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER


                Case "frm_Financeiro_Boletos_Impressao_Coletiva_Grupos"
                    ' Grupo field of the collective bank-slip printing screen. It is the last case
                    ' handled before the shared event and close.
                    frm_Financeiro_Boletos_Impressao_Coletiva.txt_Grupo.Text = ""

                    For cont = 0 To (dgv_Pesquisa.RowCount - 1)
                        If (dgv_Pesquisa.Rows(cont).Selected = True) Then
                            frm_Financeiro_Boletos_Impressao_Coletiva.txt_Grupo.Text = frm_Financeiro_Boletos_Impressao_Coletiva.txt_Grupo.Text & dgv_Pesquisa.Rows(cont).Cells.Item("CD_CODIGO").Value & ";"
                            frm_Financeiro_Boletos_Impressao_Coletiva.lbl_Grupo.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next cont

                    ' The final Mid trim. As in the other cases that use it, no selection means a
                    ' length of -1 and an exception instead of an empty field.
                    frm_Financeiro_Boletos_Impressao_Coletiva.txt_Grupo.Text = Mid(frm_Financeiro_Boletos_Impressao_Coletiva.txt_Grupo.Text, 1, Len(frm_Financeiro_Boletos_Impressao_Coletiva.txt_Grupo.Text) - 1)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Boletos_Impressao_Coletiva.txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                    'AJUSTE DO BROKER
            End Select

            ' Raised for every case that finishes without an exception, including an frm_Chamou
            ' value with no matching Case. Keys are "cod" and "desc"; both carry "" except after
            ' the first two cases.
            RaiseEvent SelecionarConcluido(New Dictionary(Of String, String) From {
                                           {"cod", Codigo_Selecionado},
                                           {"desc", Descricao_Selecionado}})
            ' Closes the search form only after the event handlers have run, so subscribers can
            ' still read this form's grid during SelecionarConcluido.
            Me.Close()
        Catch EX As Exception
            ' Reports the exception text followed by "Natureza do Evento: " and the method name
            ' found by reflection, which is Multi_Selecao, along with this form's Name. The form
            ' stays open.
            Call Procedures.Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
