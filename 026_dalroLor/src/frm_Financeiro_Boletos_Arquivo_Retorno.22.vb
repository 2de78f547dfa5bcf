' Imports a bank return file in the 400-character CNAB layout into a per-user temporary table,
' matching each payment line to a receivable installment. Ler_Retorno_Caixa checks the agreement
' code and the width of the first line, looks up the agreement's bank and wallet, and clears the
' user's temporary rows. It then walks the file line by line: the header's bank code is checked
' against the agreement, and each detail line is matched to an installment, decoded and inserted.
' Amounts are cut from fixed positions as comma-decimal strings and turned into dot-decimal SQL
' literals by Numero_SQL. The grid is reloaded only after the whole file has been read.
Imports System.Text.RegularExpressions
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

#Region "Leitura Arquivo Retorno - CAIXA"
    Public Sub Ler_Retorno_Caixa(Ds_Arquivo As String)

        ' The status text and DoEvents calls throughout keep the form repainting during a long,
        ' single-threaded import.
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
        Application.DoEvents()

        'validação do convênio
        If Not IsNumeric(txt_Convenio.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        ' This check runs before the file is opened, so leaving here needs no cleanup; from the
        ' OpenText call onward, every exit path closes the reader first.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        Dim arquivo As IO.StreamReader = IO.File.OpenText(Ds_Arquivo)
        Dim Linha As String = arquivo.ReadLine()

        ' The width check uses only the first line. An empty file makes ReadLine return Nothing,
        ' Len(Nothing) is 0, and the import is rejected with this message.
        If Len(Linha) < 400 Then 'o arquivo de retorno da CAIXA é um pouco maior do que o arquivo de outros bancos. A maioria tem 394 e da praca 378. A caixa em certos momentos sai = 400.!!!
            MsgBox("Layout do Convênio deve ser de CNAB400!" & vbCrLf & "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." & vbCrLf & "Não foi Possível Importar o Arquivo Retorno.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            arquivo.Close()
            arquivo = Nothing
            txt_Convenio.Focus()
            Exit Sub
        End If

        'Data de Vencimento
        Dim Vencto_Dia As String = ""
        Dim Vencto_Mes As String = ""
        Dim Vencto_Ano As String = ""

        'Data de Crédito
        Dim Credito_Dia As String = ""
        Dim Credito_Mes As String = ""
        Dim Credito_Ano As String = ""

        Dim rs As New Recordset

        Dim Ds_SQL As String
        Dim CD_Lancamento As String = ""
        Dim Cod_Nota As String = ""
        Dim Cod_Cliente As String = ""
        Dim CD_Parcela As String = ""
        Dim Ocorrencia As String = ""
        Dim Motivo_Ocorrencia As String = ""
        Dim Motivo_Ocorrencia_Dois As String = ""
        Dim Motivo_Ocorrencia_Tres As String = ""
        Dim Motivo_Ocorrencia_Quatro As String = ""
        Dim Motivo_Ocorrencia_Cinco As String = ""
        Dim X_Localizado As Long = 0
        Dim VL_Saldo_Titulo_CR As String = ""
        Dim VL_Tarifa_Desconto As String = ""
        Dim VL_Despesas As String = ""
        Dim VL_Apropriacao As String = ""
        Dim VL_Tarifa_Baixa As String = ""
        Dim VL_Baixado As String = ""
        Dim VL_Desconto As String = ""
        Dim VL_Parcela_Original_Titulo_Agrupado As String = ""

        ' The Conexao object carries the shell's session state. It is used only to build the
        ' Boleto object, which in this method only translates occurrence and reason codes into
        ' text.
        Dim Conexao As New jalneMex.Conexao
        Conexao.Ds_Usuario = frm_Principal.st_Usuario.Text
        Conexao.Ds_Periodo = frm_Principal.st_Periodo.Text
        Conexao.Ds_UF = frm_Principal.st_UF.Text
        Conexao.st_Status_Principal = frm_Principal.st_Status
        Conexao.Tag_Exportacao = ""
        Conexao.frm_Pai_Principal = frm_Principal
        Conexao.CnBanco_Principal = CnBanco
        Conexao.Codigo_Empresa_Principal = Codigo_Empresa
        Conexao.Codigo_Filial_Principal = Codigo_Filial
        Conexao.Codigo_Usuario_Principal = Codigo_Usuario
        Conexao.ErrorProvider_Principal = frm_Principal.ErrorProvider
        Conexao.img_Menus_Principal = frm_Principal.img_Menus
        Conexao.sta_Menu_Principal = frm_Principal.sta_Menu
        Conexao.Loading_Principal = frm_Principal.Loading
        Conexao.User_DB_Principal = User_DB
        Conexao.Senha_DB_Principal = Senha_DB
        Conexao.Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
        Conexao.Ds_Server_Name_Principal = Ds_ServerName_Relatorio
        Conexao.frm_Chamou_Principal = frm_Chamou

        Dim objArquivos As New jalneMex.Boleto(Conexao)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
        Application.DoEvents()
        'busca o numero do banco DO CONVENIO, pode ser carteira de outro banco, por causa dos tipos das ocorrencias [codigos de retornos]
        Dim Banco_Carteira As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_BANCO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")
        ' The wallet code decides which key is used to find the installment and which slice of the
        ' line is stored as nosso número. It is compared with 11 and 12 as a number.
        Dim Cod_Carteira As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CARTEIRA", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")

        If Not IsNumeric(Banco_Carteira) Then
            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            arquivo.Close()
            txt_Convenio.Focus()
            Exit Sub
        End If

        'Iniciar a leitura do arquivo
        Try

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            'deleta os arquvio temporários
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " & CStr(Codigo_Usuario))

            ' ReadLine returns Nothing at end of file, which ends the loop. Each line is
            ' classified by its leading characters, and lines that are neither the "02" header nor
            ' a "1" detail, such as the trailer, are skipped.
            Do Until Linha Is Nothing

                Me.Cursor = Cursors.WaitCursor
                ' Cod_Nota and the grouped flag are reset for each line, so a value found for one
                ' title cannot carry over into the next line's insert.
                Cod_Nota = ""
                X_Boleto_Agrupado_CR = 0

                'Bloco de Controle do Banco
                If Mid(Linha, 1, 2) = "02" Then
                    ' Positions 77 to 79 hold the bank code. It is compared as a string, so the
                    ' three characters must match NR_BANCO exactly, leading zeros included.
                    Cod_Banco_Arquivo = Mid(Linha, 77, 3) '3         3         3

                    'verifica se é o mesmo banbco do arquivo, que está no convênio
                    If Cod_Banco_Arquivo <> Banco_Carteira Then
                        MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." & vbCrLf & vbCrLf & "Banco do Arquivo Retorno: " & Mid(Linha, 80, 15), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        arquivo.Close()
                        Me.Cursor = Cursors.Default
                        txt_Convenio.Focus()
                        Exit Sub
                    End If
                End If

                'Bloco de Detalhe
                If Mid(Linha, 1, 1) = "1" Then
                    'Vencimento
                    Vencto_Dia = Mid(Linha, 147, 2) '2         2         2
                    Vencto_Mes = Mid(Linha, 149, 2) '2         2         2
                    Vencto_Ano = Mid(Linha, 151, 2) '2         2         2

                    'Credito
                    Credito_Dia = Mid(Linha, 294, 2) '2         2         2  Dia do Crédito ...
                    Credito_Mes = Mid(Linha, 296, 2) '2         2         2  Mes do Crédito ...
                    Credito_Ano = Mid(Linha, 298, 2) '2         2         2  Ano do Crédito ...

                    ' The title's lancamento is read from positions 40 to 45 and its installment
                    ' from 46 to 51. A non-numeric lancamento becomes 0, so the raw slice is
                    ' tested again below to choose the lookup key.
                    CD_Lancamento = Mid(Linha, 40, 6)

                    If Not IsNumeric(CD_Lancamento) Then
                        CD_Lancamento = 0
                    End If

                    CD_Parcela = Mid(Linha, 46, 6)

                    If Trim(Mid(Linha, 109, 2)) <> "" Then
                        ' The two-digit occurrence code at 109 to 110 goes through CLng, so a
                        ' non-blank, non-numeric code raises and is handled by the Catch block.
                        Ocorrencia = objArquivos.Get_Ocorrencia_Caixa(CLng(Mid(Linha, 109, 2)))
                    End If
                    If Trim(Mid(Linha, 80, 3)) <> "" Then
                        Motivo_Ocorrencia = objArquivos.Get_Motivo_Ocorrencia_Caixa(Mid(Linha, 80, 3))
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " & CD_Lancamento & " ]"
                    Application.DoEvents()

                    'carrega saldo do titulo no contas a receber
                    If IsNumeric(CD_Lancamento) Then
                        ' The same recordset is reused for every detail line. It is closed at the
                        ' end of each pass so it can be opened again with the next query.
                        With rs

                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient

                            If Cod_Carteira = 11 Then     'carteira da CAIXA com 11 conf documentação

                                ' The key here is the raw positions 40 to 45, not CD_Lancamento,
                                ' because CD_Lancamento was already replaced with 0 when
                                ' non-numeric. When both raw fields are numeric the match is by
                                ' lancamento and installment; otherwise it falls back to the
                                ' 11-digit nosso número at positions 63 to 73.
                                If IsNumeric(Mid(Linha, 40, 6)) And IsNumeric(CD_Parcela) Then
                                    Ds_SQL = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Numero_SQL(CD_Lancamento) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " & Numero_SQL(CD_Parcela) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"

                                Else
                                    Ds_SQL = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & Numero_SQL(IIf(IsNumeric(Mid(Linha, 63, 11)), Mid(Linha, 63, 11), 0)) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                                End If


                            Else

                                ' For other wallets, a numeric lancamento and installment are
                                ' still preferred. Without them, wallet 12 matches on the 9 digits
                                ' at 64 to 72, and any other wallet uses the 8 digits at 65 to 72,
                                ' but only when positions 64 to 73 are not blank; failing that it
                                ' searches for nosso número 0.
                                If IsNumeric(Mid(Linha, 40, 6)) And IsNumeric(CD_Parcela) Then
                                    Ds_SQL = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Numero_SQL(CD_Lancamento) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " & Numero_SQL(CD_Parcela) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"

                                Else
                                    'Banco caixa - outros
                                    If Cod_Carteira = 12 Then     'carteira da CAIXA com 12
                                        Ds_SQL = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & Numero_SQL(IIf(IsNumeric(Mid(Linha, 64, 9)), Mid(Linha, 64, 9), 0)) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                                    Else
                                        Ds_SQL = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & Numero_SQL(IIf(Trim(Mid(Linha, 64, 10)) <> "" And IsNumeric(Mid(Linha, 65, 8)), Mid(Linha, 65, 8), 0)) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                                    End If
                                End If
                            End If

                            ' Ds_SQL is cleared right after the query runs, so this line's SQL
                            ' cannot be reused by mistake for the next line.
                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Ds_SQL)

                            'garanto
                            Ds_SQL = String.Empty

                            ' A row count of zero means no installment under this agreement
                            ' matched. The line is still inserted, marked as not found, with
                            ' lancamento and installment 0.
                            If .RecordCount > 0 Then

                                'atualiza o nosso número para pode encontrar na operação de baixa.
                                If Cod_Carteira = 11 Then     'carteira da CAIXA com 11 conf documentação
                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Nosso Número (Carteira 11) [ " & CD_Lancamento & " ]"
                                    Application.DoEvents()

                                    'atualiza o nosso número no contas a receber, para funciona.
                                    CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET NR_NOSSO_NUMERO = " & Numero_SQL(IIf(IsNumeric(Mid(Linha, 63, 11)), Mid(Linha, 63, 11), 0)) & " WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Numero_SQL(CD_Lancamento) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " & Numero_SQL(CD_Parcela) & ")")

                                    Ds_SQL = "UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET NR_NOSSO_NUMERO = " & Numero_SQL(IIf(IsNumeric(Mid(Linha, 63, 11)), Mid(Linha, 63, 11), 0)) & " WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Numero_SQL(CD_Lancamento) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " & Numero_SQL(CD_Parcela) & ")"

                                End If


                                'busca o numero do lancamento do contas a receber, para poder baixar o boleto arrecendado.
                                CD_Lancamento = .Fields("CD_LANCAMENTO").Value
                                If Not IsDBNull(.Fields("CD_NOTA_FATURAMENTO").Value) Then
                                    Cod_Nota = .Fields("CD_NOTA_FATURAMENTO").Value
                                End If
                                Cod_Cliente = .Fields("CD_CLIENTE").Value
                                ' A null grouped original value becomes "0", so the later CDbl on
                                ' it cannot fail on DBNull.
                                VL_Parcela_Original_Titulo_Agrupado = If(IsDBNull(.Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value), "0", .Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value)
                                VL_Saldo_Titulo_CR = .Fields("VL_SALDO").Value
                                CD_Parcela = .Fields("NR_PARCELA").Value
                                If .Fields("X_BOLETO_AGRUPADO").Value = True Then
                                    X_Boleto_Agrupado_CR = 1
                                End If

                            Else
                                VL_Saldo_Titulo_CR = ""
                                VL_Parcela_Original_Titulo_Agrupado = ""
                                CD_Lancamento = 0
                                CD_Parcela = 0
                            End If

                            .Close()

                        End With
                    Else
                        VL_Saldo_Titulo_CR = ""
                        CD_Lancamento = 0
                        CD_Parcela = 0
                    End If

                    ' The saldo doubles as the "found" marker: any non-numeric saldo, including
                    ' the empty string set when no row matched, marks the line as not found and
                    ' zeroes client and installment.
                    If Not IsNumeric(VL_Saldo_Titulo_CR) Then
                        VL_Saldo_Titulo_CR = 0
                        Cod_Cliente = 0
                        X_Localizado = 0
                        CD_Parcela = 0
                    Else
                        X_Localizado = 1
                    End If

                    ' Each amount is rebuilt from 11 integer digits and 2 cents digits joined by a
                    ' comma. For example, "00000001234" and "56" become "00000001234,56", which
                    ' CDbl reads as 1234.56 when the culture's decimal separator is a comma.
                    VL_Desconto = Mid(Linha, 153, 11) & "," & Mid(Linha, 164, 2)
                    VL_Apropriacao = Mid(Linha, 254, 11) & "," & Mid(Linha, 265, 2)
                    VL_Baixado = Mid(Linha, 228, 11) & "," & Mid(Linha, 239, 2)
                    VL_Tarifa_Baixa = Mid(Linha, 241, 11) & "," & Mid(Linha, 252, 2)

                    VL_Tarifa_Desconto = Mid(Linha, 267, 11) & "," & Mid(Linha, 278, 2)
                    VL_Despesas = Mid(Linha, 280, 11) & "," & Mid(Linha, 291, 2)

                    ' These sums are assigned back to string variables, so they are stored as
                    ' numbers converted to text. For example, 1,50 plus 2,00 becomes "3,5", which
                    ' the insert later rewrites as 3.5.
                    VL_Tarifa_Desconto = CDbl(VL_Tarifa_Desconto) + CDbl(VL_Despesas)
                    VL_Tarifa_Baixa = CDbl(VL_Tarifa_Baixa) + CDbl(VL_Baixado)

                    'verificou que não existe VL_DESCONTO em 250,11, como eu não sabua do VL_DESCONTO e apenas VL_APROPRIACAO eu fiz a seguinte regra. Se for maior que zero, apenas o valor de VL_APROPRIACAO [posição 254-11]
                    If CDbl(VL_Apropriacao) > 0 Then
                        VL_Apropriacao = VL_Desconto
                    End If

                    'validação do Cod_Nota para poder gravar na temporária
                    If Not IsNumeric(Cod_Nota) Then
                        Cod_Nota = 0
                    End If

                    ' The label is set to "Sim" as soon as any grouped title appears, and nothing
                    ' in this loop sets it back for later lines.
                    If X_Boleto_Agrupado_CR = 1 Then
                        lbl_Boleto_Agrupado.Text = "Sim"
                    End If

                    If Not IsNumeric(VL_Parcela_Original_Titulo_Agrupado) Then
                        VL_Parcela_Original_Titulo_Agrupado = "0"
                    End If

                    ' VL_Despesas was already added into VL_Tarifa_Desconto above, so zeroing it
                    ' here affects only the VL_DESPESAS column. The expenses stay inside the sum
                    ' stored as VL_JURO.
                    If Not X_Lancar_Tarfica_Desconto Then
                        VL_Despesas = 0
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " & Mid(Linha, 117, 8) & " ]"
                    Application.DoEvents()

                    ' The two inserts differ only in NR_NOSSO_NUMERO: wallet 11 stores positions
                    ' 63 to 73 and other wallets store 64 to 72. In both, VL_TITULO gets the
                    ' discount slice, VL_PAGO the appropriation, VL_DESCONTO the fee plus the
                    ' settled amount, VL_JURO the discount fee plus expenses, and VL_SALDO the
                    ' installment balance.
                    If Cod_Carteira = 11 Then
                        ' NR_DOCUMENTO keeps only the digits of positions 117 to 124: "12-34/5"
                        ' splits into "12", "34", "5" and joins as "12345", and a blank field
                        ' becomes 0. Dates are built as year, month and day, so day "15", month
                        ' "03" and year "25" give "250315", and a year of "00" stores NULL.
                        CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO (    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO,                  CD_LANCAMENTO,          X_BOLETO_AGRUPADO,            NR_PARCELA,         CD_NOTA_FATURAMENTO,                     CD_CLIENTE,          CD_USUARIO,             CD_RETORNO_BANCO,              NR_DOCUMENTO,                                                                                                                                        DS_IDENTIFICACAO_TITULO,          NR_NOSSO_NUMERO,                DT_VENCIMENTO,                                                                            DT_CREDITO,                                                                                           VL_DESPESAS,                          VL_TITULO,                                                    VL_PAGO,                                VL_DESCONTO,                            VL_JURO,                             VL_SALDO,                                   X_LOCALIZADO,           DS_IDENTIFICACAO_OCORRENCIA,           DS_MOTIVO_OCORRENCIA_HUM,           DS_MOTIVO_OCORRENCIA_DOIS,           DS_MOTIVO_OCORRENCIA_TRES,           DS_MOTIVO_OCORRENCIA_QUATRO,           DS_MOTIVO_OCORRENCIA_CINCO)" & _
                                      "VALUES                                         (" & Replace(CDbl(VL_Parcela_Original_Titulo_Agrupado), ",", ".") & ", " & CD_Lancamento & ", " & X_Boleto_Agrupado_CR & ", " & CD_Parcela & ", " & Cod_Nota & ", " & Cod_Cliente & ", " & CStr(Codigo_Usuario) & ", " & Numero_SQL(Mid(Linha, 109, 2)) & ", " & IIf(Trim(Mid(Linha, 117, 8)) = "", 0, String.Join(Nothing, Regex.Split(Mid(Linha, 117, 8), "[^\d]"))) & ", '" & Replace(Mid(Linha, 127, 20), "'", "''") & "', '" & Replace(Mid(Linha, 63, 11), "'", "''") & "', " & IIf(Trim(Vencto_Ano) <> "00", " CONVERT(DATETIME, '" & Replace(Vencto_Ano & Vencto_Mes & Vencto_Dia, "'", "''") & "', 102), ", "NULL,") & IIf(Trim(Credito_Ano) <> "00", " CONVERT(DATETIME, '" & Replace(Credito_Ano & Credito_Mes & Credito_Dia, "'", "''") & "', 102), ", "NULL,") & Numero_SQL(VL_Despesas) & ", " & Numero_SQL(VL_Desconto) & ", " & Numero_SQL(VL_Apropriacao) & ", " & Replace(VL_Tarifa_Baixa, ",", ".") & ", " & Replace(VL_Tarifa_Desconto, ",", ".") & ", " & Replace(CDbl(VL_Saldo_Titulo_CR), ",", ".") & ", '" & X_Localizado & "', '" & Replace(Ocorrencia, "'", "''") & "', '" & Replace(Motivo_Ocorrencia, "'", "''") & "', '" & Motivo_Ocorrencia_Dois & "', '" & Motivo_Ocorrencia_Tres & "', '" & Motivo_Ocorrencia_Quatro & "', '" & Motivo_Ocorrencia_Cinco & "')")
                    Else
                        CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO (    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO,                  CD_LANCAMENTO,          X_BOLETO_AGRUPADO,            NR_PARCELA,         CD_NOTA_FATURAMENTO,                     CD_CLIENTE,          CD_USUARIO,             CD_RETORNO_BANCO,              NR_DOCUMENTO,                                                                                                                                        DS_IDENTIFICACAO_TITULO,          NR_NOSSO_NUMERO,               DT_VENCIMENTO,                                                                            DT_CREDITO,                                                                                           VL_DESPESAS,                          VL_TITULO,                                                    VL_PAGO,                                VL_DESCONTO,                            VL_JURO,                             VL_SALDO,                                   X_LOCALIZADO,           DS_IDENTIFICACAO_OCORRENCIA,           DS_MOTIVO_OCORRENCIA_HUM,           DS_MOTIVO_OCORRENCIA_DOIS,           DS_MOTIVO_OCORRENCIA_TRES,           DS_MOTIVO_OCORRENCIA_QUATRO,           DS_MOTIVO_OCORRENCIA_CINCO)" & _
                                      "VALUES                                         (" & Replace(CDbl(VL_Parcela_Original_Titulo_Agrupado), ",", ".") & ", " & CD_Lancamento & ", " & X_Boleto_Agrupado_CR & ", " & CD_Parcela & ", " & Cod_Nota & ", " & Cod_Cliente & ", " & CStr(Codigo_Usuario) & ", " & Numero_SQL(Mid(Linha, 109, 2)) & ", " & IIf(Trim(Mid(Linha, 117, 8)) = "", 0, String.Join(Nothing, Regex.Split(Mid(Linha, 117, 8), "[^\d]"))) & ", '" & Replace(Mid(Linha, 127, 20), "'", "''") & "', '" & Replace(Mid(Linha, 64, 9), "'", "''") & "', " & IIf(Trim(Vencto_Ano) <> "00", " CONVERT(DATETIME, '" & Replace(Vencto_Ano & Vencto_Mes & Vencto_Dia, "'", "''") & "', 102), ", "NULL,") & IIf(Trim(Credito_Ano) <> "00", " CONVERT(DATETIME, '" & Replace(Credito_Ano & Credito_Mes & Credito_Dia, "'", "''") & "', 102), ", "NULL,") & Numero_SQL(VL_Despesas) & ", " & Numero_SQL(VL_Desconto) & ", " & Numero_SQL(VL_Apropriacao) & ", " & Replace(VL_Tarifa_Baixa, ",", ".") & ", " & Replace(VL_Tarifa_Desconto, ",", ".") & ", " & Replace(CDbl(VL_Saldo_Titulo_CR), ",", ".") & ", '" & X_Localizado & "', '" & Replace(Ocorrencia, "'", "''") & "', '" & Replace(Motivo_Ocorrencia, "'", "''") & "', '" & Motivo_Ocorrencia_Dois & "', '" & Motivo_Ocorrencia_Tres & "', '" & Motivo_Ocorrencia_Quatro & "', '" & Motivo_Ocorrencia_Cinco & "')")
                    End If

                End If

                ' The next line is read before the cursor is reset, so the loop test always sees
                ' the line that was just read.
                Linha = arquivo.ReadLine()

                Me.Cursor = Cursors.Default
                Application.DoEvents()

            Loop

            ' The grid is loaded only after every detail line is in the temporary table. Rows
            ' inserted before a failure stay in that table, because no transaction wraps the
            ' inserts.
            arquivo.Close()
            Call Carrega_Grid()
            rs = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any failure, such as CDbl on a non-numeric amount or a database error, ends the
            ' whole import. The reader and recordset are released and the cursor restored before
            ' the error is reported with this method's name.
            arquivo.Close()
            Fechar_Recordset(rs)
            Me.Cursor = Cursors.Default
            Call Trata_Erros((ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' CDbl reads the value with the current culture, and CStr writes it back the same way before
    ''' the comma is swapped for a dot. For example, "00000001234,56" gives 1234.56, then "1234,56",
    ''' then "1234.56". An empty or non-numeric value makes CDbl throw.
    ''' </summary>
    Private Function Numero_SQL(Valor As String) As String
        Return Replace(CStr(CDbl(Valor)), ",", ".")
    End Function

#End Region

End Class
