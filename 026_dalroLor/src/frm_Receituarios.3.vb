' Prepares and prints the agronomic prescription for the invoice or other note that opened this
' form. It checks the selection and offers to save first. It then gives CREA prescription numbers
' to the generated prescriptions that have none, either one number for the note or one per group
' of rows by crop. It can also create the pesticide and agricultural-information rows linked to
' the note. Finally it opens the print-configuration form with a report filter. The caller is
' identified by the string in frm_Chamou_Receituario, and the note's code is read from that caller
' form's lbl_Cod.
Imports ADODB
Imports Mivorio.Empresarial.Entities.Models.Fiscais.Tributos
Imports Mivorio.Empresarial.Entities.Enums
Imports Mivorio.Empresarial.Entities.Models
Imports Mivorio.Empresarial.Entities.Models.Fiscais.Impostos
Imports Mivorio.Empresarial.Entities.Models.Notas.Defensivos
Imports Mivorio.Empresarial.Entities.Models.Obtugas
Imports Mivorio.Empresarial.Entities.Models.Produtos
Imports Mivorio.Empresarial.Entities.Models.Transferencias
Imports Mivorio.Empresarial.Entities.Models.Fiscais
Imports Mivorio.Empresarial.Entities.Models.NotasModels.NotasModel

Partial Public Class frm_Receituarios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CodModelo selects the report layout: 1 gives the standard layout and any other value gives
    ''' the A4 layout. The method has four stages, and each one can end the method early: validation
    ''' and optional save, CREA numbering for the calling note, optional defensive and agricultural
    ''' rows, then report setup.
    ''' </summary>
    Private Sub Relatorio(CodModelo As Long)

        Try
            ' A non-numeric lbl_Cod means no record is loaded. The message differs only by whether
            ' the grid has rows the user could pick from.
            If Not IsNumeric(lbl_Cod.Text) Then
                If dgv_Detalhamento.RowCount > 0 Then
                    MsgBox("Nenhum Registro Selecionado!" & vbNewLine & "Selecione um dos Itens Abaixo.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Else
                    MsgBox("Nenhum Receituário Localizado para Impressão!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
                Return
            End If
            ' Gravar(0) runs before any of the database steps below. If the user answers yes, the
            ' save happens before prescription numbers are assigned or copied.
            If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    Gravar(0)
                End If
            End If
            'Chamada de nota fiscal------------------------------------------------------------------------------------------------
            st_Status.Text = "Aguarde... Configurando Relatório."
            ' Lets the status bar repaint before the database work that follows. The same pattern
            ' repeats after each status text change.
            Application.DoEvents()
            ' The check only runs in SC, with a responsible technician filled in and no
            ' prescription number yet ("" or "0"). A True result from ValidarAtualizaUltimaReceita
            ' ends the method without printing.
            If txt_Nr_Receita.Text = "" OrElse txt_Nr_Receita.Text = "0" Then
                If txt_RespTecnico.Text <> "" AndAlso frm_Principal.st_UF.Text = "SC" Then
                    If ValidarAtualizaUltimaReceita() Then
                        Exit Sub
                    End If
                End If
            End If
            ' Invoice branch. The note is keyed by CD_LANCAMENTO in TBL_NOTAS_FATURAMENTO and its
            ' generated prescriptions by CD_LANCAMENTO in TBL_RECEITUARIOS_GERADOS.
            If frm_Chamou_Receituario = "frm_Notas_Faturamento" Then
                ' CodigoInteiro throws if the branch or technician text is not a whole number. The
                ' Catch below reports that error before any query runs, and the result is
                ' interpolated into every CREA filter in this branch.
                Dim CdFilial As String = CodigoInteiro(frm_Notas_Faturamento.ed_Filial.Text)
                Dim CdResponsavel As String = CodigoInteiro(txt_RespTecnico.Text)
                ' Stops unless at least one active CREA configuration row exists for this branch
                ' and technician pair. All numbering below reads and writes that row.
                If Busca_Count("TBL_EMPRESAS_FILIAIS_RECEITAS_CREA", $"(CD_FILIAL = {CdFilial}) AND CD_RESPONSAVEL = {CdResponsavel} AND (X_INATIVA = 0)") <= 0 Then
                    MsgBox("Não Existe Nenhuma [Receita CREA] Ativa para a Filial Atual!" & vbNewLine & "Verifique as Configurações." & vbNewLine & "[Menu / Gerenciador Empresa / Configurações Receitas CREA].",
                           vbExclamation, My.Application.Info.Title)
                    Return
                End If
                Dim TbTemp As New Recordset
                Dim Tabela As String
                Dim CdReceituario As Integer

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Receitas Crea NF."
                Application.DoEvents()
                With TbTemp
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' 3 is adUseClient, a client-side cursor. RecordCount then gives a real count,
                    ' and the RecordCount tests below depend on it.
                    .CursorLocation = 3
                    Tabela = "SELECT CD_RECEITUARIO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & ")"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbTemp, Tabela)
                    Tabela = String.Empty
                    ' A missing invoice goes to the message at the matching Else, and the method
                    ' ends without printing.
                    If .RecordCount > 0 Then
                        If IsNumeric(TbTemp.Fields("CD_RECEITUARIO").Value) Then
                            CdReceituario = TbTemp.Fields("CD_RECEITUARIO").Value
                        End If
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Receituário Gerado."
                        Application.DoEvents()
                        ' The same Recordset object is reused for the next query, and ADO only
                        ' opens a closed Recordset.
                        If .State = 1 Then .Close()
                        Tabela = "SELECT NR_RECEITA FROM DBO.TBL_RECEITUARIOS_GERADOS WHERE (CD_RECEITUARIO = " & lbl_Cod.Text & ")"
                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbTemp, Tabela)
                        Tabela = String.Empty
                        If .RecordCount > 0 Then
                            ' A prescription number counts as unset when it is null, empty or "0".
                            ' Only then is a number assigned, so a note that already has one is
                            ' printed without renumbering.
                            If IsDBNull(TbTemp.Fields("NR_RECEITA").Value) OrElse String.IsNullOrEmpty(TbTemp.Fields("NR_RECEITA").Value) OrElse TbTemp.Fields("NR_RECEITA").Value = "0" Then
                                ' X_Agrupa_Produtos_Cultura chooses the numbering. False copies
                                ' the CREA row's last number onto the note. True numbers each crop
                                ' group.
                                If X_Agrupa_Produtos_Cultura = False Then
                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados de Receitas Crea."
                                    Application.DoEvents()
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_RECEITUARIO    = " & lbl_Cod.Text &
                                                              " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                                    ' Closed before ValidarAtualizaUltimaReceita and reopened for
                                    ' the CREA query below. A True result stops here, after
                                    ' CD_RECEITUARIO has already been written to the note.
                                    .Close()
                                    If ValidarAtualizaUltimaReceita() Then
                                        Exit Sub
                                    End If
                                    'Duplicar a receita no sistema
                                    Tabela = $"SELECT NR_ULTIMA_RECEITA, DS_SERIE, NR_ART FROM DBO.TBL_EMPRESAS_FILIAIS_RECEITAS_CREA WHERE (CD_FILIAL = {CdFilial}) AND CD_RESPONSAVEL = {CdResponsavel} AND (X_INATIVA = 0)"
                                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbTemp, Tabela)
                                    Tabela = String.Empty
                                    ' NR_ULTIMA_RECEITA is read after
                                    ' ValidarAtualizaUltimaReceita, so the note gets the value
                                    ' current after that call. This path never increments the CREA
                                    ' counter itself.
                                    ConexaoBd.CnBanco.Execute($"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_RECEITA_AGRONOMICA = {TbTemp.Fields("NR_ULTIMA_RECEITA").Value} WHERE CD_LANCAMENTO = {frm_Notas_Faturamento.lbl_Cod.Text}")
                                    'GRAVA A ASSINATURA DA NOTA
                                    Procedures.GravarMD5($"CD_LANCAMENTO = {frm_Notas_Faturamento.lbl_Cod.Text}", "TBL_NOTAS_FATURAMENTO", "")
                                Else
                                    ' LOOP para atualizar a receita por CULTURA DIFERENTE
                                    Dim TbCultura As New Recordset
                                    Dim Select_Cultura As String
                                    Dim Produto_Cultura As String = ""
                                    ' The ART, last number and series come from the same CREA row
                                    ' through three separate lookups with an identical filter.
                                    ' Con_Receita_Crea is Integer, so the stored last number must
                                    ' convert to one.
                                    Dim Con_Nr_ART As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_ART", "TBL_EMPRESAS_FILIAIS_RECEITAS_CREA", $"(CD_FILIAL = {CdFilial}) AND CD_RESPONSAVEL = {CdResponsavel} AND (X_INATIVA = 0)", "", "")
                                    Dim Con_Receita_Crea As Integer = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_ULTIMA_RECEITA", "TBL_EMPRESAS_FILIAIS_RECEITAS_CREA", $" (CD_FILIAL = {CdFilial}) AND CD_RESPONSAVEL = {CdResponsavel} AND (X_INATIVA = 0)", "", "")
                                    Dim Con_Serie_Crea As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_SERIE", "TBL_EMPRESAS_FILIAIS_RECEITAS_CREA", $" (CD_FILIAL = {CdFilial}) AND CD_RESPONSAVEL = {CdResponsavel} AND (X_INATIVA = 0)", "", "")
                                    Dim Controle_Loop As Integer = 0
                                    With TbCultura
                                        .ActiveConnection = ConexaoBd.CnBanco
                                        .CursorLocation = 3
                                        ' ORDER BY DS_CULTURA keeps rows of the same crop next to
                                        ' each other. The grouping loop only compares each row
                                        ' with the previous one, so this order is what forms the
                                        ' groups.
                                        Select_Cultura = "Select CD_RECEITUARIO, DS_CULTURA FROM DBO.TBL_RECEITUARIOS_GERADOS WHERE (CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & ") ORDER BY DS_CULTURA"
                                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbCultura, Select_Cultura)
                                        Select_Cultura = String.Empty
                                        If .RecordCount > 0 Then
                                            ' The first row's crop seeds the comparison, so the
                                            ' first row takes the same-crop branch with
                                            ' Controle_Loop at 0.
                                            Produto_Cultura = TbCultura.Fields("DS_CULTURA").Value

                                            ' Numbering starts one past the last number stored for
                                            ' the CREA row, so the first group never reuses a
                                            ' number already issued.
                                            Con_Receita_Crea = Con_Receita_Crea + 1

                                            While Not .EOF

                                                ' Each number covers at most three consecutive rows
                                                ' of one crop. A fourth row of the same crop, or any
                                                ' change of crop, moves to the next number and
                                                ' restarts the count at 1. Example with last number
                                                ' 10 and crops A,A,A,A,B: rows get 11,11,11,12,13,
                                                ' and the stored last number becomes 13.
                                                If Produto_Cultura = TbCultura.Fields("DS_CULTURA").Value Then

                                                    If Controle_Loop < 3 Then
                                                        ' Each row's update matches the invoice, its own
                                                        ' CD_RECEITUARIO and its crop. The single quotes in
                                                        ' the series and crop text are doubled before being
                                                        ' placed inside the SQL literals.
                                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_RECEITUARIOS_GERADOS Set NR_RECEITA = '" & Con_Receita_Crea & "', DS_SERIE = '" & Replace(Con_Serie_Crea, "'", "''") & "', NR_ART = " & Con_Nr_ART & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & " AND CD_RECEITUARIO =  " & TbCultura.Fields("CD_RECEITUARIO").Value & " AND DS_CULTURA = '" & Replace(CStr(TbCultura.Fields("DS_CULTURA").Value), "'", "''") & "'")
                                                        Controle_Loop = Controle_Loop + 1
                                                        Produto_Cultura = TbCultura.Fields("DS_CULTURA").Value
                                                        TbCultura.MoveNext()
                                                    Else
                                                        ' The same crop has already used three rows on this
                                                        ' number, so the count resets and this row opens a
                                                        ' new number.
                                                        Controle_Loop = 0
                                                        Con_Receita_Crea = Con_Receita_Crea + 1
                                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_RECEITUARIOS_GERADOS SET NR_RECEITA = '" & Con_Receita_Crea & "', DS_SERIE = '" & Replace(Con_Serie_Crea, "'", "''") & "', NR_ART = " & Con_Nr_ART & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & " AND CD_RECEITUARIO =  " & TbCultura.Fields("CD_RECEITUARIO").Value & " AND DS_CULTURA = '" & Replace(CStr(TbCultura.Fields("DS_CULTURA").Value), "'", "''") & "'")
                                                        Produto_Cultura = TbCultura.Fields("DS_CULTURA").Value
                                                        Controle_Loop = Controle_Loop + 1
                                                        TbCultura.MoveNext()
                                                    End If
                                                Else
                                                    ' The crop changed, so a new number starts for this
                                                    ' row.
                                                    Controle_Loop = 0
                                                    Con_Receita_Crea = Con_Receita_Crea + 1
                                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_RECEITUARIOS_GERADOS SET NR_RECEITA = '" & Con_Receita_Crea & "', DS_SERIE = '" & Replace(Con_Serie_Crea, "'", "''") & "', NR_ART = " & Con_Nr_ART & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & " AND CD_RECEITUARIO =  " & TbCultura.Fields("CD_RECEITUARIO").Value & " AND DS_CULTURA = '" & Replace(CStr(TbCultura.Fields("DS_CULTURA").Value), "'", "''") & "'")
                                                    Produto_Cultura = TbCultura.Fields("DS_CULTURA").Value
                                                    Controle_Loop = Controle_Loop + 1
                                                    TbCultura.MoveNext()
                                                End If
                                            End While

                                            ' Stores the highest number handed out as the new last
                                            ' number. This runs only when at least one generated
                                            ' row was found.
                                            ConexaoBd.CnBanco.Execute($"UPDATE DBO.TBL_EMPRESAS_FILIAIS_RECEITAS_CREA SET NR_ULTIMA_RECEITA  = {Con_Receita_Crea}  WHERE (CD_FILIAL = {CdFilial}) AND CD_RESPONSAVEL = {CdResponsavel} AND (X_INATIVA = 0)")
                                            ConexaoBd.CnBanco.Execute($"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_RECEITUARIO = {lbl_Cod.Text} WHERE CD_LANCAMENTO = {frm_Notas_Faturamento.lbl_Cod.Text}")
                                            ' The note records the last number assigned, not the
                                            ' first one. In the A,A,A,A,B example that is 13.
                                            ConexaoBd.CnBanco.Execute($"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_RECEITA_AGRONOMICA = {Con_Receita_Crea} WHERE CD_LANCAMENTO = {frm_Notas_Faturamento.lbl_Cod.Text}")
                                            'GRAVA A ASSINATURA DA NOTA
                                            Procedures.GravarMD5($"CD_LANCAMENTO = {frm_Notas_Faturamento.lbl_Cod.Text}", "TBL_NOTAS_FATURAMENTO", "")
                                        End If
                                        .Close()

                                        TbCultura = Nothing
                                    End With
                                End If
                            End If
                        Else
                            ' The note exists but lbl_Cod has no row in TBL_RECEITUARIOS_GERADOS,
                            ' so printing is stopped.
                            MsgBox("Nenhum Receituário Gerado para o Lançamento Atual!" & vbNewLine & "Impossível Gerar Receituáro.", vbExclamation, My.Application.Info.Title)
                            Exit Sub
                        End If
                    Else
                        MsgBox("Lançamento/Nota Fiscal não Localizada!" & vbNewLine & "Impossível Gerar Receituáro.", vbExclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                    ' Reached when the prescription already had a number or numbering finished.
                    ' TbTemp is still open from the last query on every such path.
                    .Close()
                    TbTemp = Nothing
                End With
            End If

            ' Other-notes branch. It mirrors the invoice branch over TBL_NOTAS_EMITIDAS keyed by
            ' CD_NOTA, with generated rows matched by CD_LANCAMENTO_OUTRAS.
            If frm_Chamou_Receituario = "frm_Outras_Notas" Then
                Dim CdFilial As String = CodigoInteiro(frm_Outras_Notas.ed_Filial.Text)
                Dim CdResponsavel As String = CodigoInteiro(txt_RespTecnico.Text)
                If Busca_Count("TBL_EMPRESAS_FILIAIS_RECEITAS_CREA", $"(CD_FILIAL = {CdFilial}) AND CD_RESPONSAVEL = {CdResponsavel} AND (X_INATIVA = 0)") <= 0 Then
                    MsgBox("Não Existe Nenhuma [Receita CREA] Ativa para a Filial Atual!" & vbNewLine & "Verifique as Configurações." & vbNewLine & "[Menu / Gerenciador Empresa / Configurações Receitas CREA].",
                           vbExclamation, My.Application.Info.Title)
                    Return
                End If
                Dim TbTemp As New Recordset
                Dim Tabela As String
                Dim CdReceituario As Integer

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Receitas Crea NF."
                Application.DoEvents()
                With TbTemp
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                    Tabela = "SELECT CD_RECEITUARIO FROM DBO.TBL_NOTAS_EMITIDAS WHERE (CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text & ")"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbTemp, Tabela)
                    Tabela = String.Empty
                    If .RecordCount > 0 Then
                        If IsNumeric(TbTemp.Fields("CD_RECEITUARIO").Value) Then
                            CdReceituario = TbTemp.Fields("CD_RECEITUARIO").Value
                        End If
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Receituário Gerado."
                        Application.DoEvents()
                        If .State = 1 Then .Close()
                        Tabela = "SELECT NR_RECEITA FROM DBO.TBL_RECEITUARIOS_GERADOS WHERE (CD_RECEITUARIO = " & lbl_Cod.Text & ")"
                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbTemp, Tabela)
                        Tabela = String.Empty
                        ' The test differs from the invoice branch. A number counts as unset when
                        ' it is non-numeric (null or empty) or numeric and zero or below, and
                        ' OrElse means CDbl only runs on numeric values. When no generated row
                        ' exists, nothing is renumbered and no message is shown, so printing
                        ' continues.
                        If .RecordCount > 0 AndAlso (IsNumeric(TbTemp.Fields("NR_RECEITA").Value) = False OrElse CDbl(TbTemp.Fields("NR_RECEITA").Value) <= 0) Then
                            If X_Agrupa_Produtos_Cultura = False Then
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados de Receitas Crea."
                                Application.DoEvents()
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_RECEITUARIO    = " & lbl_Cod.Text &
                                                              " WHERE CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text)

                                .Close()
                                ' As in the invoice branch, a True result ends the method after
                                ' the note's CD_RECEITUARIO has been updated.
                                If ValidarAtualizaUltimaReceita() Then
                                    Exit Sub
                                End If
                                'Duplicar a receita no sistema
                                Tabela = $"SELECT NR_ULTIMA_RECEITA, DS_SERIE, NR_ART FROM DBO.TBL_EMPRESAS_FILIAIS_RECEITAS_CREA WHERE (CD_FILIAL = {CdFilial}) AND CD_RESPONSAVEL = {CdResponsavel} AND (X_INATIVA = 0)"
                                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbTemp, Tabela)
                                Tabela = String.Empty
                                ' No MD5 signature is written here, unlike the invoice branch; it
                                ' is written once at the end of this branch instead.
                                ConexaoBd.CnBanco.Execute($"UPDATE DBO.TBL_NOTAS_EMITIDAS SET NR_RECEITA_AGRONOMICA = {TbTemp.Fields("NR_ULTIMA_RECEITA").Value} WHERE CD_NOTA = {frm_Outras_Notas.lbl_Cod.Text}")
                            Else
                                ' LOOP para atualizar a receita por CULTURA DIFERENTE
                                Dim TbCultura As New Recordset
                                Dim Select_Cultura As String
                                Dim Produto_Cultura As String = ""
                                Dim Con_Nr_ART As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_ART", "TBL_EMPRESAS_FILIAIS_RECEITAS_CREA", $"(CD_FILIAL = {CdFilial}) AND CD_RESPONSAVEL = {CdResponsavel} AND (X_INATIVA = 0)", "", "")
                                ' Con_Receita_Crea takes the stored last number and the loop below
                                ' adds to it. The same rule applies here: at most three rows per
                                ' number within a crop, and a new number on each crop change.
                                Dim Con_Receita_Crea As Integer = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_ULTIMA_RECEITA", "TBL_EMPRESAS_FILIAIS_RECEITAS_CREA", $"(CD_FILIAL = {CdFilial}) AND CD_RESPONSAVEL = {CdResponsavel} AND (X_INATIVA = 0)", "", "")
                                Dim Con_Serie_Crea As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_SERIE", "TBL_EMPRESAS_FILIAIS_RECEITAS_CREA", $"(CD_FILIAL = {CdFilial}) AND CD_RESPONSAVEL = {CdResponsavel} AND (X_INATIVA = 0)", "", "")
                                Dim Controle_Loop As Integer = 0

                                With TbCultura
                                    .ActiveConnection = ConexaoBd.CnBanco
                                    .CursorLocation = 3
                                    Select_Cultura = "Select CD_RECEITUARIO, DS_CULTURA FROM DBO.TBL_RECEITUARIOS_GERADOS WHERE (CD_LANCAMENTO_OUTRAS = " & frm_Outras_Notas.lbl_Cod.Text & ") ORDER BY DS_CULTURA"
                                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbCultura, Select_Cultura)
                                    Select_Cultura = String.Empty

                                    If .RecordCount > 0 Then
                                        Produto_Cultura = TbCultura.Fields("DS_CULTURA").Value

                                        ' First number for this note is last issued + 1, for
                                        ' example 10 becomes 11.
                                        Con_Receita_Crea = Con_Receita_Crea + 1

                                        While Not .EOF

                                            If Produto_Cultura = TbCultura.Fields("DS_CULTURA").Value Then

                                                If Controle_Loop < 3 Then
                                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_RECEITUARIOS_GERADOS Set NR_RECEITA = '" & Con_Receita_Crea & "', DS_SERIE = '" & Replace(Con_Serie_Crea, "'", "''") & "', NR_ART = " & Con_Nr_ART & " WHERE CD_LANCAMENTO_OUTRAS = " & frm_Outras_Notas.lbl_Cod.Text & " AND CD_RECEITUARIO =  " & TbCultura.Fields("CD_RECEITUARIO").Value & " AND DS_CULTURA = '" & Replace(CStr(TbCultura.Fields("DS_CULTURA").Value), "'", "''") & "'")
                                                    Controle_Loop = Controle_Loop + 1
                                                    Produto_Cultura = TbCultura.Fields("DS_CULTURA").Value
                                                    TbCultura.MoveNext()
                                                Else
                                                    ' The fourth consecutive row of one crop starts a
                                                    ' new number, with the count back at 1 after the
                                                    ' increment below.
                                                    Controle_Loop = 0
                                                    Con_Receita_Crea = Con_Receita_Crea + 1
                                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_RECEITUARIOS_GERADOS SET NR_RECEITA = '" & Con_Receita_Crea & "', DS_SERIE = '" & Replace(Con_Serie_Crea, "'", "''") & "', NR_ART = " & Con_Nr_ART & " WHERE CD_LANCAMENTO_OUTRAS = " & frm_Outras_Notas.lbl_Cod.Text & " AND CD_RECEITUARIO =  " & TbCultura.Fields("CD_RECEITUARIO").Value & " AND DS_CULTURA = '" & Replace(CStr(TbCultura.Fields("DS_CULTURA").Value), "'", "''") & "'")
                                                    Produto_Cultura = TbCultura.Fields("DS_CULTURA").Value
                                                    Controle_Loop = Controle_Loop + 1
                                                    TbCultura.MoveNext()
                                                End If
                                            Else
                                                ' A different crop from the previous row always
                                                ' starts a new number.
                                                Controle_Loop = 0
                                                Con_Receita_Crea = Con_Receita_Crea + 1
                                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_RECEITUARIOS_GERADOS SET NR_RECEITA = '" & Con_Receita_Crea & "', DS_SERIE = '" & Replace(Con_Serie_Crea, "'", "''") & "', NR_ART = " & Con_Nr_ART & " WHERE CD_LANCAMENTO_OUTRAS = " & frm_Outras_Notas.lbl_Cod.Text & " AND CD_RECEITUARIO =  " & TbCultura.Fields("CD_RECEITUARIO").Value & " AND DS_CULTURA = '" & Replace(CStr(TbCultura.Fields("DS_CULTURA").Value), "'", "''") & "'")
                                                Produto_Cultura = TbCultura.Fields("DS_CULTURA").Value
                                                Controle_Loop = Controle_Loop + 1
                                                TbCultura.MoveNext()
                                            End If

                                        End While

                                        ' Persists the highest number used. It then links the note
                                        ' to this prescription and stores that same highest number
                                        ' on it.
                                        ConexaoBd.CnBanco.Execute($"UPDATE DBO.TBL_EMPRESAS_FILIAIS_RECEITAS_CREA SET NR_ULTIMA_RECEITA = {Con_Receita_Crea} WHERE (CD_FILIAL = {CdFilial}) AND CD_RESPONSAVEL = {CdResponsavel} AND (X_INATIVA = 0)")
                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS                  SET CD_RECEITUARIO    = " & lbl_Cod.Text & " WHERE CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text)
                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_RECEITA_AGRONOMICA    = " & Con_Receita_Crea & " WHERE CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text)

                                    End If
                                    .Close()

                                    TbCultura = Nothing
                                End With
                            End If
                        End If
                    Else
                        ' Only a missing row in TBL_NOTAS_EMITIDAS stops this branch with a
                        ' message.
                        MsgBox("Lançamento/Nota Fiscal não Localizada!" & vbNewLine & "Impossível Gerar Receituáro.", vbExclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                    ' TbTemp is open here on every path that reaches this line, including the
                    ' non-grouping path, which reopened it for the CREA query.
                    .Close()
                    TbTemp = Nothing
                    'GRAVA A ASSINATURA DA NOTA
                    Procedures.GravarMD5($"CD_NOTA = {frm_Outras_Notas.lbl_Cod.Text}", "TBL_NOTAS_EMITIDAS", "")
                End With
            End If

            'DEFENSIVOS AGRICOLAS --------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            'TBL_DEFENSIVOS_AGRICOLAS, TBL_NOTAS_FATURAMENTO_INFORMACOES_AGROPECUARIAS
            If CBool(Busca_Campo_Tabela("", "", "X_GERAR_DEFENSIVOS_AUTOMATICAMENTE", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", $"CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}", "", "")) = True Then
                Dim TbDefensivo As New Recordset
                Dim TbInformacoes As New Recordset
                Dim Tabela As String
                ' Exactly one of these two gets the note code, depending on the caller. The other
                ' stays Nothing and is skipped when fields are written below.
                Dim cdNotaF As Object = Nothing
                Dim cdOutras As Object = Nothing

                TbDefensivo.ActiveConnection = ConexaoBd.CnBanco
                TbInformacoes.ActiveConnection = ConexaoBd.CnBanco

                TbDefensivo.CursorLocation = 3
                TbInformacoes.CursorLocation = 3

                ' State 1 is open and 0 is closed. The Recordset was just created, so the Open
                ' below always runs.
                If TbDefensivo.State = 1 Then TbDefensivo.Close()

                If frm_Chamou_Receituario = "frm_Notas_Faturamento" Then
                    ' Any caller other than frm_Notas_Faturamento is treated as frm_Outras_Notas
                    ' here and in the agricultural-information query below.
                    Tabela = "SELECT *  FROM DBO.TBL_DEFENSIVOS_AGRICOLAS WHERE (CD_LANCAMENTO_NOTA = " & frm_Notas_Faturamento.lbl_Cod.Text & ")"
                    cdNotaF = frm_Notas_Faturamento.lbl_Cod.Text
                Else
                    Tabela = "SELECT *  FROM DBO.TBL_DEFENSIVOS_AGRICOLAS WHERE (CD_LANCAMENTO_OUTRAS = " & frm_Outras_Notas.lbl_Cod.Text & ")"
                    cdOutras = frm_Outras_Notas.lbl_Cod.Text
                End If
                If TbDefensivo.State = 0 Then
                    ' Pessimistic lock with a connection already set in ActiveConnection, so Open
                    ' needs no connection argument. The Update below writes through this same
                    ' Recordset.
                    TbDefensivo.Open(Tabela, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    ' With no row for the note, one is added and stamped with creation user and
                    ' date. Otherwise the current row after Open, the first one returned, is the
                    ' one edited.
                    If TbDefensivo.RecordCount <= 0 Then '---> Se Estiver Vazia, Adiciona Novo Registro.
                        TbDefensivo.AddNew()
                        TbDefensivo.Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                        TbDefensivo.Fields("DT_CADASTRO").Value = Now.Date
                    End If

                    ' The update stamp, note link, prescription number and technician are written
                    ' whether the row is new or existing. The number and technician are copied as
                    ' text straight from the form's boxes.
                    TbDefensivo.Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                    TbDefensivo.Fields("DT_ATUALIZACAO").Value = Now.Date
                    If Not cdNotaF Is Nothing Then TbDefensivo.Fields("CD_LANCAMENTO_NOTA").Value = cdNotaF
                    If Not cdOutras Is Nothing Then TbDefensivo.Fields("CD_LANCAMENTO_OUTRAS").Value = cdOutras
                    TbDefensivo.Fields("NR_RECEITUARIO").Value = Me.txt_Nr_Receita.Text
                    TbDefensivo.Fields("CD_RESPONSAVEL_TECNICO").Value = Me.txt_RespTecnico.Text
                    TbDefensivo.Update()
                    TbDefensivo.Close()
                    TbDefensivo = Nothing
                    frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
                    Application.DoEvents()
                End If

                ' The query for the agricultural-information rows goes to a different table for
                ' each caller, both keyed by CD_LANCAMENTO.
                If TbInformacoes.State = 1 Then TbInformacoes.Close()
                Tabela = String.Empty

                If frm_Chamou_Receituario = "frm_Notas_Faturamento" Then
                    Tabela = "SELECT *  FROM DBO.TBL_NOTAS_FATURAMENTO_INFORMACOES_AGROPECUARIAS  WHERE (CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & ")"
                Else
                    Tabela = "SELECT *  FROM DBO.TBL_OUTRAS_NOTAS_INFORMACOES_AGROPECUARIAS WHERE (CD_LANCAMENTO = " & frm_Outras_Notas.lbl_Cod.Text & ")"
                End If

                If TbInformacoes.State = 0 Then
                    TbInformacoes.Open(Tabela, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    ' A row is only created when none exists. It gets creation and update stamps,
                    ' the note code and NR_TIPO_GUIA 0. An existing row is closed without being
                    ' changed.
                    If TbInformacoes.RecordCount <= 0 Then '---> Se Estiver Vazia, Adiciona Novo Registro.
                        TbInformacoes.AddNew()
                        TbInformacoes.Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                        TbInformacoes.Fields("DT_CADASTRO").Value = Now.Date
                        TbInformacoes.Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                        TbInformacoes.Fields("DT_ATUALIZACAO").Value = Now.Date
                        If Not cdNotaF Is Nothing Then TbInformacoes.Fields("CD_LANCAMENTO").Value = cdNotaF
                        If Not cdOutras Is Nothing Then TbInformacoes.Fields("CD_LANCAMENTO").Value = cdOutras
                        TbInformacoes.Fields("NR_TIPO_GUIA").Value = 0
                        TbInformacoes.Update()
                    End If

                    TbInformacoes.Close()
                    TbInformacoes = Nothing
                End If
            End If
            'Formata Relatório.
            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter keys on the invoice or the other-note column depending on the
            ' caller, with lbl_Lancamento as its value.
            If frm_Chamou_Receituario = "frm_Notas_Faturamento" Then
                Ds_Formula_Relatorio = "{SEL_RECEITUARIOS_GERADOS.CD_LANCAMENTO} = " & lbl_Lancamento.Text
            Else
                Ds_Formula_Relatorio = "{SEL_RECEITUARIOS_GERADOS.CD_LANCAMENTO_OUTRAS} = " & lbl_Lancamento.Text
            End If
            ' Records this form as the caller in frm_Chamou before the report is configured.
            frm_Chamou = Me.Name

            ' Only CodModelo 1 uses the standard layout, and every other value prints the A4
            ' model.
            If CodModelo = 1 Then
                Centra_Relatorio("rel_Receituario_Agronomico.lay", "RECEITUÁRIO.", "Relatório Receituário.", New Opcoes_Relatorio(True, True), "", 0)
            Else
                Centra_Relatorio("rel_Receituario_Agronomico_ModeloA4.lay", "RECEITUÁRIO MODELO A4.", "Relatório Receituário.", New Opcoes_Relatorio(True, True), "", 0)
            End If

        Catch ex As Exception
            ' Any failure in the stages above, including a parse error from CodigoInteiro, ends up
            ' here and goes to Trata_Erros with the method name. Database updates that already ran
            ' are not undone here.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Parses with NumberStyles.Integer in the invariant culture: surrounding spaces and a leading
    ''' sign are allowed, but decimals and thousands separators are not. The result is rewritten as
    ''' plain digits, for example " 007" becomes "7". Empty, non-numeric or out-of-range text throws
    ''' instead of returning a value.
    ''' </summary>
    Private Shared Function CodigoInteiro(Valor As String) As String
        Return Long.Parse(Valor, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
