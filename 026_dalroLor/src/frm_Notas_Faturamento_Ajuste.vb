' Applies a manual adjustment to one tax value of the invoice open in the products invoice form or
' the service invoice (NFSe) form, depending on the shared frm_Nome. Load fills the tax combo for
' that caller and Shown preselects the entry given by Codigo_Campo. Pressing Enter in the value
' box or clicking Executar formats the value and dispatches to the products or the services
' routine. Each routine spreads the entered amount over the invoice's rows in proportion to their
' current tax, adds each share to the matching VL_AJUSTE_ column, runs SP_TOTAL_NOTAS_FATURAMENTO
' for the launch code and closes the form. Destination weight is the one choice written straight
' to the invoice header instead of being spread over the rows.
Imports ADODB
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Reflection

Public Class frm_Notas_Faturamento_Ajuste

    'Variaveis Locais
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Opens the permission view for this form name and the current user, and marks the caption
    ''' read-only when the first row grants none of insert, delete or alter.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the blocking recordset open.
            Application.DoEvents()

            Dim Sql As String = ""

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The form name and Codigo_Usuario are concatenated into the filter, and only the
            ' first returned row is examined.
            Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
            Sql = String.Empty

            ' The caption gets the suffix only when all three flags are False; if any one is True
            ' the caption is unchanged. With no matching row the field access raises and the Catch
            ' reports it.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Icons are taken by index from the main form's shared image list, so that list must hold at
    ''' least 21 images for index 20 to resolve; a shorter list raises and is reported through
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            'Carrega as Imagens Para a Barra de Menus
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises txt_Valor so that the numeric comparisons and CDbl calls in the update routines
    ''' always get a parsable number.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            '____________________________________________________________
            'Formata Campos
            If IsNumeric(txt_Valor.Text) = False Then
                ' Any non-numeric text, including an empty box, becomes 0, so Format never
                ' receives text it cannot convert.
                txt_Valor.Text = 0
            End If
            ' "Standard" gives two decimals with group separators in the current culture; for
            ' example, 1234,5 becomes 1.234,50 under a comma-decimal culture.
            txt_Valor.Text = Format(txt_Valor.Text, "Standard")
            '____________________________________________________________
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the shared names lets the next opening start with no caller, which Shown relies on
    ''' when it checks frm_Chamou for an empty string.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Ajuste_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Variaveis.frm_Nome = String.Empty
            Variaveis.frm_Chamou = String.Empty

            ' A State of 1 means the recordset is open; closing one that never opened would raise,
            ' so the close is guarded.
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Asc of the typed character is compared with Keys values because their codes coincide for
    ''' Enter (13) and Escape (27). Enter is marked handled, so it produces no character, and Escape
    ''' closes the form.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Ajuste_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Select Case Asc(e.KeyChar)
                Case Keys.Enter
                    e.Handled = True
                Case Keys.Escape
                    Me.Close()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Valor_GotFocus(sender As Object, e As EventArgs) Handles txt_Valor.GotFocus
        ComFocus(Me, txt_Valor, "Informe o Valor.", 0)
    End Sub

    Private Sub txt_Valor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Valor.KeyDown
        ' Enter chooses between the products and services routines by frm_Nome, as btn_Executar
        ' does.
        If e.KeyCode = Keys.Enter Then
            ' Formatting first means that text such as "abc" reaches the routine as 0,00 and is
            ' rejected by its zero check.
            Formata_Campos()
            Select Case frm_Nome
                ' Case Is = is a plain equality test, so this string must match exactly the one
                ' Load uses to choose the services list.
                Case Is = "frm_Notas_Faturamento_NFSe"
                    Atualiza_Valores_Servicos()
                Case Else
                    Atualiza_Valores()
            End Select
        End If
    End Sub


    ''' <summary>
    ''' A minus sign passes unchanged so that negative adjustments can be typed; every other
    ''' character is replaced by what Funcoes.NumerosD returns for its code and the active control's
    ''' current text.
    ''' </summary>
    Private Sub txt_Valor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Valor.KeyPress
        If e.KeyChar <> "-" Then
            e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
        End If
    End Sub

    ''' <summary>
    ''' Pairs with ComFocus in GotFocus, using its own last argument.
    ''' </summary>
    Private Sub txt_Valor_LostFocus(sender As Object, e As EventArgs) Handles txt_Valor.LostFocus
        SemFocus(Me, txt_Valor, 1)
    End Sub


    ''' <summary>
    ''' Reformats whenever focus leaves the box, so the displayed value is normalised even if the
    ''' user never executes.
    ''' </summary>
    Private Sub txt_Valor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Valor.Validating
        Formata_Campos()
    End Sub

    ''' <summary>
    ''' Loads permissions, then fills the combo to suit the caller. The order of the items matters
    ''' because Shown selects by index and the update routines match on the item text.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Ajuste_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Get_Permissao_Usuario(TbPermissoes, Me)

        ' Services callers get the six withheld-tax entries (indexes 0 to 5); every other caller
        ' gets the seven product entries (indexes 0 to 6).
        cmb_Impotos.Items.Clear()
        Select Case Variaveis.frm_Nome
            Case "frm_Notas_Faturamento_NFSe"
                cmb_Impotos.Items.Add("VL. ISS RETIDO")
                cmb_Impotos.Items.Add("VL. INSS RETIDO")
                cmb_Impotos.Items.Add("VL. CSLL RETIDO")
                cmb_Impotos.Items.Add("VL. PIS RETIDO")
                cmb_Impotos.Items.Add("VL. COFINS RETIDO")
                cmb_Impotos.Items.Add("VL. IRRF RETIDO")
            Case Else
                cmb_Impotos.Items.Add("BASE ICMS")
                cmb_Impotos.Items.Add("BASE ICMS SUBSTITUIÇÃO")
                cmb_Impotos.Items.Add("ICMS")
                cmb_Impotos.Items.Add("ICMS SUBSTITUIÇÃO")
                cmb_Impotos.Items.Add("BASE IPI")
                cmb_Impotos.Items.Add("IPI")
                cmb_Impotos.Items.Add("PESO DE DESTINO")
        End Select
        ' Index 0 gives the combo a valid selection before Shown applies Codigo_Campo.
        cmb_Impotos.SelectedIndex = 0

        ' The starting text uses a comma decimal, the same form Format produces, which the
        ' routines later turn into a dot with Replace before building SQL.
        txt_Valor.Text = "0,00"
    End Sub

    ''' <summary>
    ''' Runs after Load, once the form is visible, so the combo is already filled when the index is
    ''' applied.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Ajuste_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            'Carrega as Imagens
            Carrega_Imagens()
            'Escreve as Dicas
            Dicas_BarraMenu(Me, bar_Menu)
            'Carrega Configuracoes
            Carrega_Configuracoes_Formulario(Me)

            'Verifica se o Formulario Foi Chamado por Algum Outro
            If frm_Chamou = "" Then
                ' When no caller was recorded, the caller defaults to the form named in frm_Nome.
                frm_Chamou = frm_Nome
            End If
            ' Codigo_Campo must fall within the combo's range for the current caller; an
            ' out-of-range value raises, the Catch reports it, and the selection stays at index 0
            ' from Load.
            cmb_Impotos.SelectedIndex = Codigo_Campo

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Closing runs FormClosed, which resets the shared form names.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Adjusts one product-invoice value. A zero amount or an invoice with no numeric code is
    ''' rejected and the user must confirm; destination weight is written to the header, and any
    ''' other choice is spread over the item rows before the totals procedure runs.
    ''' </summary>
    Private Sub Atualiza_Valores()
        Try

            '_____________________________________________________________________________
            'Validacao de Campos
            If txt_Valor.Text = 0 Then
                ' The zero test above converts the text to a number, so "0,00" equals 0; negative
                ' amounts pass here and are checked for each field below.
                MsgBox("O Valor Informado deve ser maior que zero. Favor Corrigir!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                txt_Valor.Focus()
                Exit Sub
            End If

            ' lbl_Cod holds the launch code that is placed unquoted in every statement below, so
            ' it must be numeric before any SQL runs.
            If IsNumeric(frm_Notas_Faturamento.lbl_Cod.Text) = False Then
                MsgBox("Nenhum Registro Ativo.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Processando."
            Application.DoEvents()

            Dim Resposta As MsgBoxResult
            ' DefaultButton2 makes No the default, so pressing Enter on the prompt cancels without
            ' changing anything.
            Resposta = MsgBox("Confirma Atualização ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)

            If Resposta = MsgBoxResult.No Then Exit Sub

            Dim Campo As String = ""
            ' These are declared as String but hold numbers, so every arithmetic step below relies
            ' on implicit conversion in the current culture.
            Dim Total_Imposto As String = 0
            Dim Total_Produto As String = 0
            Dim Perc_Produto As String = 0
            Dim Valor_Produto As String = 0
            Dim Valor_Novo As String = 0
            Dim Sql As String = ""
            Dim Tb As Recordset

            Select Case cmb_Impotos.Text
                Case "BASE ICMS"
                    '__________________________________________________________________________________________________________
                    'Validacao de Campos
                    If txt_Valor.Text < 0 Then
                        ' A negative adjustment may not consume the whole current value; with a
                        ' base of 100,00, -100 is rejected here because of <=, while -99,99
                        ' passes.
                        If frm_Notas_Faturamento.ed_VlBase_ICMS.Text <= (txt_Valor.Text * -1) Then
                            MsgBox("Valor da BASE DO ICMS abaixo do Permitido. Favor Corrigir!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            txt_Valor.Focus()
                            Exit Sub
                        End If
                    End If
                    '__________________________________________________________________________________________________
                    Campo = "VL_AJUSTE_BASE_ICMS"
                Case "BASE ICMS SUBSTITUIÇÃO"
                    '____________________________________________________________________________________________________________________________
                    'Validacao de Campos
                    If txt_Valor.Text < 0 Then
                        ' Here < is used, so a negative adjustment equal to the current value is
                        ' allowed; with 50,00, an entry of -50 passes and -50,01 is rejected.
                        If frm_Notas_Faturamento.ed_VlBase_ICMS_Subst.Text < (txt_Valor.Text * -1) Then
                            MsgBox("Valor da BASE DO ICMS SUBSTITUIÇÃO abaixo do Permitido. Favor Corrigir!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            txt_Valor.Focus()
                            Exit Sub
                        End If
                    End If
                    '_____________________________________________________________________________________________________________________________
                    Campo = "VL_AJUSTE_BASE_ICMS_SUBST"
                Case "ICMS"
                    '________________________________________________________________________________________________
                    'Validacao de Campos
                    If txt_Valor.Text < 0 Then
                        If frm_Notas_Faturamento.ed_VlICMS.Text < (txt_Valor.Text * -1) Then
                            MsgBox("Valor do ICMS abaixo do Permitido. Favor Corrigir!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            txt_Valor.Focus()
                            Exit Sub
                        End If
                    End If
                    '________________________________________________________________________________________________
                    Campo = "VL_AJUSTE_ICMS"
                Case "ICMS SUBSTITUIÇÃO"
                    '___________________________________________________________________________________________________________
                    'Validacao de Campos
                    If txt_Valor.Text < 0 Then
                        If frm_Notas_Faturamento.ed_VlICMS_Subst.Text < (txt_Valor.Text * -1) Then
                            MsgBox("Valor do ICMS SUBSTITUIÇÃO abaixo do Permitido. Favor Corrigir!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            txt_Valor.Focus()
                            Exit Sub
                        End If
                    End If
                    '____________________________________________________________________________________________________________
                    Campo = "VL_AJUSTE_ICMS_SUBST"
                Case "BASE IPI"
                    '_________________________________________________________________________________________________
                    'Validacao de Campos
                    If txt_Valor.Text < 0 Then
                        If frm_Notas_Faturamento.ed_VlIPI.Text < (txt_Valor.Text * -1) Then
                            MsgBox("Valor da BASE DE IPI abaixo do Permitido. Favor Corrigir!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            txt_Valor.Focus()
                            Exit Sub
                        End If
                    End If
                    '_________________________________________________________________________________________________
                    Campo = "VL_AJUSTE_BASE_IPI"
                Case "IPI"
                    '_________________________________________________________________________________________________
                    'Validacao de Campos
                    If txt_Valor.Text < 0 Then
                        If frm_Notas_Faturamento.ed_VlIPI.Text < (txt_Valor.Text * -1) Then
                            MsgBox("Valor do IPI abaixo do Permitido. Favor Corrigir!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            txt_Valor.Focus()
                            Exit Sub
                        End If
                    End If
                    '_________________________________________________________________________________________________
                    Campo = "VL_AJUSTE_IPI"
                Case "PESO DE DESTINO"
                    '_________________________________________________________________________________________________________________________
                    'Cadastro
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PESO_DESTINO = " & Replace(CDbl(txt_Valor.Text), ",", ".") & " WHERE (CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & ")")
                    ' The MD5 record for the header row is written after the update, keyed by the
                    ' same launch code filter.
                    GravarMD5(String.Format("CD_LANCAMENTO = {0}", frm_Notas_Faturamento.lbl_Cod.Text), "TBL_NOTAS_FATURAMENTO", "")
                    frm_Principal.st_Status.Text = "Comando Executado Com Sucesso."
                    Campo = String.Empty
                    Application.DoEvents()
                    ' The form closes and the routine leaves before the item distribution and the
                    ' totals procedure, which this choice does not use.
                    Me.Close()
                    Exit Sub
            End Select
            '_______________________________________________________________________________________________________________________
            'Atualiza Valores Caso o Item Seja Composto Somente por um Produto
            '-----------------------------------------------------------------------------------------------------------------------
            Total_Imposto = Funcoes.Sum_Campo_Tabela(Replace(Campo, "VL_AJUSTE_", "VL_"), "TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            ' Total_Imposto is the sum over all items of the base column obtained by dropping
            ' AJUSTE_ from Campo; for example, VL_AJUSTE_ICMS becomes VL_ICMS.
            Perc_Produto = 0

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens do Lançamento."
            Application.DoEvents()
            '_______________________________________________________________________________________________________________________
            'Pesquisa Itens do Lancamento
            Tb = New Recordset

            With Tb
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Each row brings its code, its current tax in that base column and its VL_TOTAL,
                ' which together decide its share in the loop.
                Sql = "SELECT CD_ITEM, " & Replace(Campo, "VL_AJUSTE_", "VL_") & ", VL_TOTAL FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE (CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & ")"
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb, Sql)
                Sql = String.Empty
                If .RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Ajustando Valores."
                    Application.DoEvents()

                    While .EOF = False
                        ' There are three cases: an item with tax gets a share by tax; an item
                        ' without tax among several items gets a share by VL_TOTAL only when no
                        ' item has tax, otherwise 0; and a lone item gets the whole amount.
                        If CDbl(.Fields(Replace(Campo, "VL_AJUSTE_", "VL_")).Value) > 0 Then
                            ' For example, an item VL_ICMS of 100 against a total of 300 gives
                            ' 33,333..., which the next line rounds to 33,33; an entry of 30 then
                            ' gives this item 9,999.
                            Perc_Produto = CDbl(.Fields(Replace(Campo, "VL_AJUSTE_", "VL_")).Value) / Total_Imposto * 100
                            Perc_Produto = Format(CDbl(Perc_Produto), "Standard")

                            Valor_Produto = txt_Valor.Text * Perc_Produto / 100
                        Else
                            ' When some items carry tax, those without tax receive nothing, so the
                            ' whole amount goes to the taxed items.
                            If .RecordCount > 1 Then
                                If Total_Imposto <= 0 Then
                                    ' For example, a VL_TOTAL of 250 against an ed_VlProdutos of
                                    ' 1000 gives 25, so an entry of 50 gives this item 12,5.
                                    Perc_Produto = CDbl(.Fields("VL_TOTAL").Value) / frm_Notas_Faturamento.ed_VlProdutos.Text * 100
                                    Valor_Produto = txt_Valor.Text * Perc_Produto / 100
                                Else
                                    Valor_Produto = 0
                                End If
                            Else
                                ' A single item without tax takes the full entered amount.
                                Valor_Produto = CDbl(txt_Valor.Text)
                            End If
                        End If
                        ' The share is added to the existing adjustment rather than replacing it,
                        ' so repeated runs accumulate; Replace turns the decimal comma into the
                        ' dot that SQL expects.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET " & Campo & " = " & Campo & " + " & Replace(CDbl(Valor_Produto), ",", ".") & " WHERE (CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & " AND CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        .MoveNext()
                    End While

                    ' The items' MD5 record is refreshed only when at least one row was updated.
                    GravarMD5(String.Format("CD_LANCAMENTO = {0}", frm_Notas_Faturamento.lbl_Cod.Text), "TBL_NOTAS_FATURAMENTO_ITENS", "")
                End If
                ' The recordset is closed on both paths, whether or not it returned rows.
                Tb.Close()
                Tb = Nothing
            End With
            '_______________________________________________________________________________________________________________________

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais."
            ' The totals procedure is called with the launch code only after every item row holds
            ' its new adjustment, so it reads the adjusted values.
            Application.DoEvents()

            '______________________________________________________________________________________________________________________
            ConexaoBd.CnBanco.Execute("SP_TOTAL_NOTAS_FATURAMENTO " & frm_Notas_Faturamento.lbl_Cod.Text)
            '______________________________________________________________________________________________________________________

            Campo = String.Empty

            frm_Principal.st_Status.Text = "Comando Executado Com Sucesso."
            Application.DoEvents()
            ' The form closes only on success; if any step raises, Trata_Erros reports it and the
            ' form stays open with the rows already updated kept as they are.
            Me.Close()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Adjusts a withheld tax on the open NFSe, spreading the amount over
    ''' TBL_NOTAS_FATURAMENTO_SERVICOS rows with the same three-way rule as the products routine,
    ''' then running the same totals procedure.
    ''' </summary>
    Private Sub Atualiza_Valores_Servicos()
        Try

            '_____________________________________________________________________________
            'Validacao de Campos
            If txt_Valor.Text = 0 Then
                ' The zero check converts the text to a number, so "0,00" is rejected here.
                MsgBox("O Valor Informado deve ser maior que zero. Favor Corrigir!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                txt_Valor.Focus()
                Exit Sub
            End If

            ' The launch code comes from the NFSe form, not from the products form, and is placed
            ' unquoted in every statement below.
            If IsNumeric(frm_Notas_Faturamento_NFSe.lbl_Cod.Text) = False Then
                MsgBox("Nenhum Registro Ativo.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Processando."
            Application.DoEvents()

            Dim Resposta As MsgBoxResult
            ' No is the default button, so a stray Enter cancels the update.
            Resposta = MsgBox("Confirma Atualização ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)

            If Resposta = MsgBoxResult.No Then Exit Sub

            Dim Campo As String = ""
            Dim Total_Imposto As String = 0
            Dim Total_Servico As String = 0
            Dim Perc_Servico As String = 0
            Dim Valor_Servico As String = 0
            Dim Valor_Novo As String = 0
            Dim Sql As String = ""
            Dim Tb As Recordset

            Select Case cmb_Impotos.Text
                Case "VL. ISS RETIDO"
                    '__________________________________________________________________________________________________________
                    'Validacao de Campos
                    If txt_Valor.Text < 0 Then
                        ' Every service tax rejects a negative amount, so on this path adjustments
                        ' can only increase the withheld values.
                        MsgBox("Valor do ISS Retido não pode ser Igual ou Abaixo de Zero!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        txt_Valor.Focus()
                        Exit Sub
                    End If
                    Campo = "VL_AJUSTE_ISS_RETIDO"
                Case "VL. INSS RETIDO"
                    '__________________________________________________________________________________________________________
                    'Validacao de Campos
                    If txt_Valor.Text < 0 Then
                        MsgBox("Valor do INSS Retido não pode ser Igual ou Abaixo de Zero!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        txt_Valor.Focus()
                        Exit Sub
                    End If
                    Campo = "VL_AJUSTE_INSS_RETIDO"
                Case "VL. CSLL RETIDO"
                    '__________________________________________________________________________________________________________
                    'Validacao de Campos
                    If txt_Valor.Text < 0 Then
                        MsgBox("Valor do CSLL Retido não pode ser Igual ou Abaixo de Zero!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        txt_Valor.Focus()
                        Exit Sub
                    End If
                    Campo = "VL_AJUSTE_CSLL_RETIDO"
                Case "VL. PIS RETIDO"
                    '__________________________________________________________________________________________________________
                    'Validacao de Campos
                    If txt_Valor.Text < 0 Then
                        MsgBox("Valor do PIS Retido não pode ser Igual ou Abaixo de Zero!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        txt_Valor.Focus()
                        Exit Sub
                    End If
                    Campo = "VL_AJUSTE_PIS_RETIDO"
                Case "VL. COFINS RETIDO"
                    '__________________________________________________________________________________________________________
                    'Validacao de Campos
                    If txt_Valor.Text < 0 Then
                        MsgBox("Valor do COFINS Retido não pode ser Igual ou Abaixo de Zero!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        txt_Valor.Focus()
                        Exit Sub
                    End If
                    Campo = "VL_AJUSTE_COFINS_RETIDO"
                Case "VL. IRRF RETIDO"
                    '__________________________________________________________________________________________________________
                    'Validacao de Campos
                    If txt_Valor.Text < 0 Then
                        MsgBox("Valor do IRRF Retido não pode ser Igual ou Abaixo de Zero!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        txt_Valor.Focus()
                        Exit Sub
                    End If
                    Campo = "VL_AJUSTE_IRRF_RETIDO"
            End Select
            '_______________________________________________________________________________________________________________________
            'Atualiza Valores Caso o Servico Seja Composto Somente por um Servico
            '-----------------------------------------------------------------------------------------------------------------------
            Total_Imposto = Funcoes.Sum_Campo_Tabela(Replace(Campo, "VL_AJUSTE_", "VL_"), "TBL_NOTAS_FATURAMENTO_SERVICOS", "CD_LANCAMENTO = " & frm_Notas_Faturamento_NFSe.lbl_Cod.Text)
            ' Total_Imposto is the sum of the base column, for example VL_ISS_RETIDO for
            ' VL_AJUSTE_ISS_RETIDO, over the invoice's service rows.
            Perc_Servico = 0

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens do Lançamento."
            Application.DoEvents()
            '_______________________________________________________________________________________________________________________
            'Pesquisa Itens do Lancamento
            Tb = New Recordset

            With Tb
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Each service row brings its code, its current withheld value and its VL_TOTAL,
                ' which together decide its share.
                Sql = "SELECT CD_ITEM, " & Replace(Campo, "VL_AJUSTE_", "VL_") & ", VL_TOTAL FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS WHERE (CD_LANCAMENTO = " & frm_Notas_Faturamento_NFSe.lbl_Cod.Text & ")"
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb, Sql)
                Sql = String.Empty
                If .RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Ajustando Valores."
                    Application.DoEvents()

                    While .EOF = False
                        ' For example, a row VL_ISS_RETIDO of 20 against a total of 80 gives 25,
                        ' so an entry of 8 adds 2 to this row.
                        If CDbl(.Fields(Replace(Campo, "VL_AJUSTE_", "VL_")).Value) > 0 Then
                            Perc_Servico = CDbl(.Fields(Replace(Campo, "VL_AJUSTE_", "VL_")).Value) / Total_Imposto * 100
                            Perc_Servico = Format(CDbl(Perc_Servico), "Standard")

                            Valor_Servico = txt_Valor.Text * Perc_Servico / 100
                        Else
                            If .RecordCount > 1 Then
                                If Total_Imposto <= 0 Then
                                    ' When no service row has withholding, the share follows
                                    ' VL_TOTAL over ed_VlServicos; for example, 300 against 1200
                                    ' gives 25, so an entry of 8 gives 2.
                                    Perc_Servico = CDbl(.Fields("VL_TOTAL").Value) / frm_Notas_Faturamento_NFSe.ed_VlServicos.Text * 100
                                    Valor_Servico = txt_Valor.Text * Perc_Servico / 100
                                Else
                                    Valor_Servico = 0
                                End If
                            Else
                                ' A single service row without withholding takes the whole amount.
                                Valor_Servico = CDbl(txt_Valor.Text)
                            End If
                        End If
                        ' As in the products routine, the share is added to the current
                        ' adjustment, with the decimal comma converted to a dot for SQL.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET " & Campo & " = " & Campo & " + " & Replace(CDbl(Valor_Servico), ",", ".") & " WHERE (CD_LANCAMENTO = " & frm_Notas_Faturamento_NFSe.lbl_Cod.Text & " AND CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        .MoveNext()
                    End While
                End If
                Tb.Close()
                Tb = Nothing
            End With
            '_______________________________________________________________________________________________________________________

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais."
            ' The totals procedure runs with the NFSe launch code after the loop ends, so it sees
            ' every row's adjusted value.
            Application.DoEvents()

            '______________________________________________________________________________________________________________________
            ConexaoBd.CnBanco.Execute("SP_TOTAL_NOTAS_FATURAMENTO " & frm_Notas_Faturamento_NFSe.lbl_Cod.Text)
            '______________________________________________________________________________________________________________________

            Campo = String.Empty

            frm_Principal.st_Status.Text = "Comando Executado Com Sucesso."

            ' The form closes only on success; an exception leaves it open after Trata_Erros
            ' reports the error.
            Me.Close()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The entry is formatted before dispatch, so the routine compares and converts normalised
    ''' numeric text; the choice follows the same frm_Nome test used by the Enter key.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Formata_Campos()

        Select Case frm_Nome
            Case Is = "frm_Notas_Faturamento_NFSe"
                Atualiza_Valores_Servicos()
            Case Else
                Atualiza_Valores()
        End Select
    End Sub

End Class
