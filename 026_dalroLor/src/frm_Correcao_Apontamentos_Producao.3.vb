' Edits one production-posting correction row through the ADODB recordset TbCorrecao, which every
' method here shares. Gravar checks the form through the main ErrorProvider and writes the row. On
' a new row it first opens an editable cursor on the table. It then hands the code to Localizar
' through Variaveis.Codigo_Pesquisado, and Localizar reopens TbCorrecao on the SEL_ view and fills
' the controls. After a load the recordset stays on that view row, so the next Gravar updates it
' in place. Novo can offer a save, can close the recordset, and resets and formats the fields.
' FormClosed closes both recordsets.
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Math
Imports System.Windows.Forms



Partial Public Class frm_Correcao_Apontamentos_Producao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the form, inserts or updates the row, then reloads it with Localizar. It does
    ''' nothing while btn_Salvar is disabled.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            If btn_Salvar.Enabled = False Then

                Exit Sub

            End If

            ' Queues a Tab keystroke, and the DoEvents call below lets it run. Focus therefore
            ' leaves the control being edited before any field is read.
            System.Windows.Forms.SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            System.Windows.Forms.Application.DoEvents()

            ' Clears old marks so that Verifica_ErrorProvider counts only this pass. None of the
            ' checks below exits early, so every failing field is marked before the single test at
            ' the end.
            frm_Principal.ErrorProvider.Clear()

            If IsDate(txt_DtLancamento.Text) = False Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "Data Lançamento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

            If IsDate(txt_DtInicial.Text) = False Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Inicial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

            If IsDate(txt_DtFinal.Text) = False Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Data Final é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If


            If IsNumeric(txt_Produto.Text) = False Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

            If cmb_Origem.Text = "" Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, cmb_Origem, "Origem é Obrigatória.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

            ' CDbl throws on empty or non-numeric text, and the Catch then reports it.
            ' Formata_Campos normally leaves both boxes holding a number. And evaluates both
            ' sides. With positive 5 and negative 0 the check passes, and both 0 also passes. With
            ' 5 and 2 both boxes are marked.
            If CDbl(txt_NrQuantidade_Positiva.Text) > 0 And CDbl(txt_NrQuantidade_Negativa.Text) > 0 Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Negativa, "Informe apenas um: Quantidade Negativa ou Positiva.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Positiva, "Informe apenas um: Quantidade Negativa ou Positiva.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

            ' Exactly one order number must be numeric. Production "12" with service "" passes.
            ' Both empty, or both numeric, marks both boxes.
            If IsNumeric(txt_Ordem_Producao.Text) = False And IsNumeric(txt_Ordem_Servico.Text) = False Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "Obrigatório informar Ordem de Produção ou Ordem de Serviço.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Producao, "Obrigatório informar Ordem de Produção ou Ordem de Serviço.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            ElseIf IsNumeric(txt_Ordem_Producao.Text) = True And IsNumeric(txt_Ordem_Servico.Text) = True Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "Informe apenas uma: Ordem de Produção ou Ordem de Serviço.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Producao, "Informe apenas uma: Ordem de Produção ou Ordem de Serviço.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

            ' If any mark is left, the user is warned, focus goes to a marked control, and nothing
            ' is written.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            System.Windows.Forms.Application.DoEvents()

            Procedures.Loading_Inicia(False)

            With TbCorrecao

                Dim SQL As String = "'"

                ' State 0 is a closed recordset, meaning no row is loaded. The table is opened
                ' filtered to code 0 with a dynamic, pessimistic cursor, so AddNew below has the
                ' table's columns to fill.
                If .State = 0 Then

                    SQL = "SELECT * FROM DBO.TBL_CORRECAO_APONTAMENTOS_PRODUCAO WHERE (CD_CORRECAO = 0)"
                    .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                    SQL = String.Empty

                End If


                ' A non-numeric lbl_Cod means a new row. AddNew runs, and the creating user and
                ' creation time are set only here. Otherwise the row Localizar left in TbCorrecao
                ' is edited, and CD_USUARIO and DT_CADASTRO keep their stored values.
                If IsNumeric(lbl_Cod.Text) = False Then

                    .AddNew()

                    .Fields.Item("CD_USUARIO").Value = Variaveis.Codigo_Usuario

                    .Fields.Item("DT_CADASTRO").Value = Funcoes.Busca_DataHora_Servidor(4)

                End If

                .Fields.Item("CD_EMPRESA").Value = txt_Empresa.Text
                .Fields.Item("CD_FILIAL").Value = txt_Filial.Text
                .Fields.Item("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                .Fields.Item("DT_LANCAMENTO").Value = txt_DtLancamento.Text
                .Fields.Item("DT_INICIAL").Value = txt_DtInicial.Text
                .Fields.Item("DT_FINAL").Value = txt_DtFinal.Text

                ' Optional keys are written as DBNull when their box is not numeric. Switching a
                ' row from production order to service order therefore clears the old column.
                If IsNumeric(txt_Ordem_Producao.Text) = True Then

                    .Fields.Item("CD_ORDEM_PRODUCAO").Value = txt_Ordem_Producao.Text

                Else

                    .Fields.Item("CD_ORDEM_PRODUCAO").Value = DBNull.Value

                End If

                If IsNumeric(txt_Ordem_Servico.Text) = True Then

                    .Fields.Item("CD_ORDEM_SERVICO").Value = txt_Ordem_Servico.Text

                Else

                    .Fields.Item("CD_ORDEM_SERVICO").Value = DBNull.Value

                End If

                If IsNumeric(txt_Produto.Text) = True Then

                    .Fields.Item("CD_MATERIAL").Value = txt_Produto.Text

                Else

                    .Fields.Item("CD_MATERIAL").Value = DBNull.Value

                End If


                ' CDbl parses the text Formata_Campos produced, group separators included, under
                ' the current culture.
                .Fields.Item("NR_QUANTIDADE_CORRECAO_POSITIVA").Value = CDbl(txt_NrQuantidade_Positiva.Text)

                .Fields.Item("NR_QUANTIDADE_CORRECAO_NEGATIVA").Value = CDbl(txt_NrQuantidade_Negativa.Text)

                .Fields.Item("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)

                ' Only the first character of the origin text is stored. Localizar maps NR_ORIGEM
                ' back with SelectedIndex = value - 1, so item order must match that digit: the
                ' item at index 0 must begin with "1".
                .Fields.Item("NR_ORIGEM").Value = cmb_Origem.Text.Substring(0, 1)

                ' Commits the new or edited row through the pessimistic cursor.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new row, Busca_Identity supplies the generated code. Both branches then set
            ' Codigo_Pesquisado and call Localizar, which reopens TbCorrecao on the view. The form
            ' then shows the joined descriptions, and the recordset sits on the saved row for
            ' later edits.
            If IsNumeric(lbl_Cod.Text) = False Then

                lbl_Cod.Text = Funcoes.Busca_Identity("TBL_CORRECAO_APONTAMENTOS_PRODUCAO")

                Variaveis.Codigo_Pesquisado = lbl_Cod.Text

                Call Localizar()

            Else
                Variaveis.Codigo_Pesquisado = lbl_Cod.Text

                Call Localizar()

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Excp As Exception

            ' Cancels a pending AddNew or edit only when the recordset is open and positioned on a
            ' record. CancelUpdate would fail with no current record.
            If TbCorrecao.State = 1 AndAlso Not TbCorrecao.BOF AndAlso Not TbCorrecao.EOF Then TbCorrecao.CancelUpdate()

            Call Trata_Erros(Excp.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the row whose code is in Variaveis.Codigo_Pesquisado into the controls. Zero means
    ''' nothing to load. The code is reset to 0 after the query, so a repeat call without a new code
    ''' exits at once.
    ''' </summary>
    Private Sub Localizar()

        Try

            If Variaveis.Codigo_Pesquisado = 0 Then

                Exit Sub

            End If

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            System.Windows.Forms.Application.DoEvents()

            Procedures.Loading_Inicia(False)

            Dim SQL As String = ""

            With TbCorrecao

                ' Closes any open cursor so the query below replaces it. This is how the code-0
                ' cursor opened by Gravar gives way to the saved row.
                If .State = 1 Then .Close()

                Procedures.Loading_Principal(True)

                ' The SEL_ view supplies description columns (DS_EMPRESA, DS_FILIAL, DS_LOGIN,
                ' DS_LOGINAT, DS_MATERIAL) beside the table's own columns. It is opened updatable
                ' because Gravar writes through it.
                SQL = "SELECT * FROM DBO.SEL_CORRECAO_APONTAMENTOS_PRODUCAO WHERE (CD_CORRECAO = " & Variaveis.Codigo_Pesquisado & ")"
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                Variaveis.Codigo_Pesquisado = 0

                SQL = String.Empty

                ' When no row comes back, the loading indicator is stopped and the controls keep
                ' whatever they held.
                If .RecordCount <= 0 Then

                    Procedures.Loading_Fim(False)

                    Exit Sub

                End If

                If Not IsDBNull(.Fields("CD_EMPRESA").Value) Then

                    txt_Empresa.Text = .Fields("CD_EMPRESA").Value

                Else

                    txt_Empresa.Text = ""

                End If

                If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then

                    lab_Empresa.Text = .Fields("DS_EMPRESA").Value

                Else

                    lab_Empresa.Text = ""

                End If

                If Not IsDBNull(.Fields("CD_FILIAL").Value) Then

                    txt_Filial.Text = .Fields("CD_FILIAL").Value

                Else

                    txt_Filial.Text = ""

                End If

                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then

                    lab_Filial.Text = .Fields("DS_FILIAL").Value

                Else

                    lab_Filial.Text = ""

                End If


                ' CD_CORRECAO fills lbl_Cod, which Gravar tests to choose between insert and
                ' update. The same value also fills txt_Codigo below.
                If Not IsDBNull(.Fields("CD_CORRECAO").Value) Then

                    lbl_Cod.Text = .Fields("CD_CORRECAO").Value

                Else

                    lbl_Cod.Text = ""

                End If


                If Not IsDBNull(.Fields("CD_CORRECAO").Value) Then

                    txt_Codigo.Text = .Fields("CD_CORRECAO").Value

                Else

                    txt_Codigo.Text = ""

                End If


                If Not IsDBNull(.Fields("CD_ORDEM_PRODUCAO").Value) Then

                    txt_Ordem_Producao.Text = .Fields("CD_ORDEM_PRODUCAO").Value

                Else

                    txt_Ordem_Producao.Text = ""

                End If

                If Not IsDBNull(.Fields("CD_ORDEM_SERVICO").Value) Then

                    txt_Ordem_Servico.Text = .Fields("CD_ORDEM_SERVICO").Value

                Else

                    txt_Ordem_Servico.Text = ""

                End If

                If Not IsDBNull(.Fields("CD_MATERIAL").Value) Then

                    txt_Produto.Text = .Fields("CD_MATERIAL").Value

                Else

                    txt_Produto.Text = ""

                End If

                ' Date fields are tested with IsDate rather than IsDBNull, so a null or any
                ' non-date value leaves the box empty.
                If IsDate(.Fields("DT_LANCAMENTO").Value) Then

                    txt_DtLancamento.Text = .Fields("DT_LANCAMENTO").Value

                Else

                    txt_DtLancamento.Text = ""

                End If

                If IsDate(.Fields("DT_INICIAL").Value) Then

                    txt_DtInicial.Text = .Fields("DT_INICIAL").Value

                Else

                    txt_DtInicial.Text = ""

                End If

                If IsDate(.Fields("DT_FINAL").Value) Then

                    txt_DtFinal.Text = .Fields("DT_FINAL").Value

                Else

                    txt_DtFinal.Text = ""

                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then

                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                Else

                    lbl_DtAtualizacao.Text = ""

                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then

                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                Else

                    lbl_DtCadastro.Text = ""

                End If

                If Not IsDBNull(.Fields("NR_QUANTIDADE_CORRECAO_POSITIVA").Value) Then

                    txt_NrQuantidade_Positiva.Text = .Fields("NR_QUANTIDADE_CORRECAO_POSITIVA").Value

                Else

                    txt_NrQuantidade_Positiva.Text = ""

                End If

                If Not IsDBNull(.Fields("NR_QUANTIDADE_CORRECAO_NEGATIVA").Value) Then

                    txt_NrQuantidade_Negativa.Text = .Fields("NR_QUANTIDADE_CORRECAO_NEGATIVA").Value

                Else

                    txt_NrQuantidade_Negativa.Text = ""

                End If

                ' NR_ORIGEM is one-based and SelectedIndex zero-based, so a stored 2 selects index
                ' 1. A DBNull here makes CDbl throw, and the Catch reports it.
                cmb_Origem.SelectedIndex = Convert.ToInt32(CDbl(.Fields.Item("NR_ORIGEM").Value) - 1)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

                System.Windows.Forms.Application.DoEvents()

                ' These description labels are only overwritten when the view returns a value.
                ' Otherwise they keep their previous text.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then

                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value

                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then

                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                End If

                If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then

                    lbl_Produto.Text = .Fields("DS_MATERIAL").Value

                End If

                Procedures.Loading_Principal(False)

            End With

            ' When neither frm_Chamou nor frm_Nome is "CHAMOU_CADASTRO", the focused control's
            ' text is copied into Variaveis.txt_DescCampo.
            If Variaveis.frm_Chamou <> "CHAMOU_CADASTRO" And Variaveis.frm_Nome <> "CHAMOU_CADASTRO" Then

                If Not Me.ActiveControl Is Nothing Then

                    Variaveis.txt_DescCampo = Me.ActiveControl.Text

                End If

            End If

            ' Button state 4 follows a successful load. Novo passes 1 after clearing the form.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Excp As Exception

            Call Trata_Erros(Excp.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 is the interactive path. It exits while btn_Novo is disabled. When btn_Editar is
    ''' disabled, it offers to save the current entry through Gravar before clearing. Comando 2
    ''' skips the prompt and closes TbCorrecao. Every value then clears, formats and resets the
    ''' buttons.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."

            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then

                If btn_Novo.Enabled = False Then

                    Exit Sub

                Else

                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                            Call Gravar(0)

                        End If

                    End If

                End If

            End If

            If Comando = 2 Then

                With TbCorrecao

                    ' With TbCorrecao closed, the next Gravar takes its State 0 path and opens its
                    ' own cursor instead of writing to the previously loaded row.
                    If .State = 1 Then .Close()

                End With

            End If

            Call Type_Cast(Me)

            ' Runs after Type_Cast so both quantity boxes end up numeric. Gravar's CDbl calls
            ' depend on this.
            Call Formata_Campos()

            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Excp As Exception

            Call Trata_Erros(Excp.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Puts both quantity boxes in the format set by Numero_Casas_Decimais_Quantidade. With 2
    ''' decimals and en-US separators, 1234.5 shows as "1,234.50". A value outside 0 to 7 matches no
    ''' Case, so the text stays as typed or zeroed.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."

            System.Windows.Forms.Application.DoEvents()

            ' Non-numeric or empty text becomes "0". The Format calls below then never hit CDbl on
            ' bad input.
            If IsNumeric(txt_NrQuantidade_Positiva.Text) = False Then

                txt_NrQuantidade_Positiva.Text = 0

            End If

            If IsNumeric(txt_NrQuantidade_Negativa.Text) = False Then

                txt_NrQuantidade_Negativa.Text = 0

            End If

            ' Case 0 uses "#0", with no grouping and no decimals. Every other case groups
            ' thousands and pads to a fixed count of decimals. The extra # signs before the 0 add
            ' no digits of their own.
            Select Case Numero_Casas_Decimais_Quantidade

                Case Is = 0

                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#0")

                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#0")

                Case Is = 1

                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,#0.0")

                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,#0.0")

                Case Is = 2

                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,##0.00")

                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,##0.00")

                Case Is = 3

                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,###0.000")

                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,###0.000")

                Case Is = 4

                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,####0.0000")

                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,####0.0000")

                Case Is = 5

                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,#####0.00000")

                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,#####0.00000")

                Case Is = 6

                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,######0.000000")

                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,######0.000000")

                Case Is = 7

                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,#######0.0000000")

                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,#######0.0000000")

            End Select

        Catch Excp As Exception

            Call Trata_Erros(Excp.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Closes each recordset only if it is open (State 1), because Close on a closed recordset
    ''' raises an error. The references are then dropped, and Libera_Form runs last.
    ''' </summary>
    Private Sub frm_Correcao_Apontamentos_Producao_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            With TbCorrecao

                If .State = 1 Then
                    .Close()
                End If

            End With

            TbCorrecao = Nothing

            With TbPermissoes

                If .State = 1 Then
                    .Close()
                End If

            End With

            TbPermissoes = Nothing

            Call Procedures.Libera_Form(Me)

        Catch Excp As Exception

            Call Trata_Erros(Excp.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
