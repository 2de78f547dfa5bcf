' Keeps a carrier as an entity row. Localizar reads the row whose code is in the shared
' Codigo_Pesquisado and fills the fields, while Gravar writes the fields back or inserts a new
' row. lbl_Cod holds the code actually loaded or saved, and txt_Codigo holds what the user types.
' The code box and the search button both pass through Codigo_Pesquisado, which Localizar resets
' to 0 after reading it. Limpar empties the screen and disables Veículos, and only a successful
' load or insert enables that button again.
Imports System.Reflection

''' <summary>
''' The carriers' registration (TBL_ENTIDADES rows with X_TRANSPORTADOR = 1): it finds a carrier by
''' code or through the entity search, shows and saves its name, documents, address and phone, and
''' opens its vehicles (frm_Transportador_Veiculos_Detalhamento). The CNPJ look-ups (frmBuscaCNPJReceitaWS, frm_Busca_Dados_SEFAZ) fill its
''' fields, and the vehicles and the change log read the carrier shown here from lbl_Cod.
''' </summary>
Public Class frm_Transportador
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Novo As New ToolStripButton With {.Name = "btn_Novo", .Text = "Novo"}
    Friend WithEvents btn_Pesquisar As New ToolStripButton With {.Name = "btn_Pesquisar", .Text = "Pesquisar"}
    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Veiculos As New ToolStripButton With {.Name = "btn_Veiculos", .Text = "Veículos"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_Codigo As New TextBox With {.Name = "txt_Codigo", .Width = 80}
    ''' <summary>
    ''' Empty or non-numeric means no carrier is loaded, and Gravar then inserts instead of
    ''' updating.
    ''' </summary>
    Friend WithEvents lbl_Cod As New Label With {.Name = "lbl_Cod", .AutoSize = True}
    Friend WithEvents txt_Entidade As New TextBox With {.Name = "txt_Entidade", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents txt_Fantasia As New TextBox With {.Name = "txt_Fantasia", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents txt_NrCNPJ As New TextBox With {.Name = "txt_NrCNPJ", .Width = 160}
    Friend WithEvents btn_Busca_CNPJ As New Button With {.Name = "btn_Busca_CNPJ", .Text = "Buscar CNPJ", .AutoSize = True}
    Friend WithEvents txt_IE As New TextBox With {.Name = "txt_IE", .Width = 160}
    Friend WithEvents txt_CEP As New TextBox With {.Name = "txt_CEP", .Width = 100}
    Friend WithEvents txt_Endereco As New TextBox With {.Name = "txt_Endereco", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents txt_Numero As New TextBox With {.Name = "txt_Numero", .Width = 80}
    Friend WithEvents txt_Complemento As New TextBox With {.Name = "txt_Complemento", .Width = 250, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents txt_Bairro As New TextBox With {.Name = "txt_Bairro", .Width = 250, .CharacterCasing = CharacterCasing.Upper}
    ''' <summary>
    ''' txt_Cidade and txt_Atividade hold codes. The labels beside them show the looked-up names.
    ''' </summary>
    Friend WithEvents txt_Cidade As New TextBox With {.Name = "txt_Cidade", .Width = 80}
    Friend WithEvents lbl_Cidade As New Label With {.Name = "lbl_Cidade", .AutoSize = True}
    Friend WithEvents txt_Atividade As New TextBox With {.Name = "txt_Atividade", .Width = 80}
    Friend WithEvents lbl_Atividade As New Label With {.Name = "lbl_Atividade", .AutoSize = True}
    Friend WithEvents txt_DDD As New TextBox With {.Name = "txt_DDD", .Width = 40}
    Friend WithEvents txt_Telefone As New TextBox With {.Name = "txt_Telefone", .Width = 120}

    Public Sub New()
        Me.Name = "frm_Transportador"
        Me.Text = "Cadastro de Transportadores"
        Me.ClientSize = New Size(760, 460)
        ' KeyPreview lets the form see keystrokes before the focused control does.
        Me.KeyPreview = True
        Dim Campos = Painel_Campos(Me)
        Linha_Tela(Campos, "Código", txt_Codigo, lbl_Cod)
        Linha_Tela(Campos, "Razão Social", txt_Entidade)
        Linha_Tela(Campos, "Nome Fantasia", txt_Fantasia)
        Linha_Tela(Campos, "CNPJ / CPF", txt_NrCNPJ, btn_Busca_CNPJ)
        Linha_Tela(Campos, "Inscrição Estadual", txt_IE)
        Linha_Tela(Campos, "CEP", txt_CEP)
        Linha_Tela(Campos, "Endereço / Número", txt_Endereco, txt_Numero)
        Linha_Tela(Campos, "Complemento", txt_Complemento)
        Linha_Tela(Campos, "Bairro", txt_Bairro)
        Linha_Tela(Campos, "Cidade", txt_Cidade, lbl_Cidade)
        Linha_Tela(Campos, "Atividade Federal", txt_Atividade, lbl_Atividade)
        Linha_Tela(Campos, "DDD / Telefone", txt_DDD, txt_Telefone)
        Barra_Botoes(Me, btn_Novo, btn_Pesquisar, btn_Salvar, New ToolStripSeparator, btn_Veiculos, New ToolStripSeparator, btn_Sair)
    End Sub

    ''' <summary>
    ''' Clears all 17 controls, including lbl_Cod, so the next save creates a new row.
    ''' </summary>
    Private Sub Limpar()
        For Each Campo As Control In {txt_Codigo, lbl_Cod, txt_Entidade, txt_Fantasia, txt_NrCNPJ, txt_IE, txt_CEP, txt_Endereco, txt_Numero,
                                      txt_Complemento, txt_Bairro, txt_Cidade, lbl_Cidade, txt_Atividade, lbl_Atividade, txt_DDD, txt_Telefone}
            Campo.Text = ""
        Next
        btn_Veiculos.Enabled = False
    End Sub

    ''' <summary>Loads the carrier whose code is in Codigo_Pesquisado.</summary>
    Private Sub Localizar()
        Try
            ' When the code is not a number or is 0, nothing on screen changes.
            If Not IsNumeric(Codigo_Pesquisado) OrElse CLng(Codigo_Pesquisado) = 0 Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            ' The left joins keep a carrier that has no city or activity. The X_TRANSPORTADOR = 1
            ' test makes an entity that is not a carrier count as not found.
            Dim Rs = Executar_Consulta("SELECT E.*, C.DS_CIDADE, C.DS_UF, A.DS_ATIVIDADE_FEDERAL FROM DBO.TBL_ENTIDADES E" &
                                       " LEFT JOIN DBO.TBL_ENDERECO_CIDADES C ON C.CD_CIDADE = E.CD_CIDADE" &
                                       " LEFT JOIN DBO.TBL_ATIVIDADE_FEDERAL A ON A.CD_ATIVIDADE_FEDERAL = E.CD_ATIVIDADE_FEDERAL" &
                                       " WHERE E.CD_ENTIDADE = ? AND E.X_TRANSPORTADOR = 1", CLng(Codigo_Pesquisado))
            ' The code is reset so a later call cannot reload it. The screen is cleared before
            ' filling, so a miss leaves empty fields rather than the previous carrier.
            Codigo_Pesquisado = 0
            Limpar()
            ' On a miss, Limpar has already erased the typed code, and the error icon stays on the
            ' empty box.
            If Rs.EOF Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo, "Nenhum Transportador com este Código", ErrorIconAlignment.MiddleLeft)
            Else
                ' lbl_Cod is set first and copied into txt_Codigo, so the Validating handler sees
                ' the two as equal and does not search again.
                lbl_Cod.Text = Texto_Campo(Rs, "CD_ENTIDADE")
                txt_Codigo.Text = lbl_Cod.Text
                txt_Entidade.Text = Texto_Campo(Rs, "DS_ENTIDADE")
                txt_Fantasia.Text = Texto_Campo(Rs, "DS_FANTASIA")
                txt_NrCNPJ.Text = Texto_Campo(Rs, "NR_CPFCNPJ")
                txt_IE.Text = Texto_Campo(Rs, "NR_IE")
                txt_CEP.Text = Texto_Campo(Rs, "NR_CEP")
                txt_Endereco.Text = Texto_Campo(Rs, "DS_ENDERECO")
                txt_Numero.Text = Texto_Campo(Rs, "NR_NUMERO")
                txt_Complemento.Text = Texto_Campo(Rs, "DS_COMPLEMENTO")
                txt_Bairro.Text = Texto_Campo(Rs, "DS_BAIRRO")
                txt_Cidade.Text = Texto_Campo(Rs, "CD_CIDADE")
                ' The city label is set only when the join found a name, for example "NAME/UF".
                If Texto_Campo(Rs, "DS_CIDADE") <> "" Then lbl_Cidade.Text = Texto_Campo(Rs, "DS_CIDADE") & "/" & Texto_Campo(Rs, "DS_UF")
                txt_Atividade.Text = Texto_Campo(Rs, "CD_ATIVIDADE_FEDERAL")
                lbl_Atividade.Text = Texto_Campo(Rs, "DS_ATIVIDADE_FEDERAL")
                txt_DDD.Text = Texto_Campo(Rs, "NR_DDD")
                txt_Telefone.Text = Texto_Campo(Rs, "NR_TELEFONE")
                btn_Veiculos.Enabled = True
                Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo, "", ErrorIconAlignment.MiddleLeft)
            End If
            Rs.Close()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Saves the carrier: a new row (flagged carrier and active) or the one shown.</summary>
    Private Sub Gravar()
        Try
            If Trim(txt_Entidade.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Razão Social é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            ' New versus existing is judged by lbl_Cod, not txt_Codigo. A typed but unloaded code
            ' still produces an insert.
            Dim Novo As Boolean = Not IsNumeric(lbl_Cod.Text)
            Dim Tb As New ADODB.Recordset
            With Tb
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' For a new carrier the select asks for code 0, which opens the table's columns
                ' for AddNew. A client cursor with a pessimistic lock is used for the write.
                .Open("SELECT * FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & If(Novo, 0, CLng(lbl_Cod.Text)), , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' Creator, branch, carrier flag and active flag are written only on insert, so
                ' updates keep their original values.
                If Novo Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_FILIAL").Value = Codigo_Filial
                    .Fields("X_TRANSPORTADOR").Value = 1
                    .Fields("X_ATIVO").Value = 1
                ' If the shown code no longer exists, it exits with no message and the status bar
                ' keeps the waiting text.
                ElseIf .EOF Then
                    .Close()
                    Exit Sub
                End If
                ' The last-change user is written on both insert and update.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_ENTIDADE").Value = Trim(txt_Entidade.Text)
                .Fields("DS_FANTASIA").Value = Valor_Campo(txt_Fantasia.Text)
                .Fields("NR_CPFCNPJ").Value = Valor_Campo(txt_NrCNPJ.Text)
                .Fields("NR_IE").Value = Valor_Campo(txt_IE.Text)
                .Fields("NR_CEP").Value = Valor_Campo(txt_CEP.Text)
                .Fields("DS_ENDERECO").Value = Valor_Campo(txt_Endereco.Text)
                ' Number, city and activity are stored only when numeric, and anything else is
                ' stored as DBNull. For example, "12A" is saved as null.
                .Fields("NR_NUMERO").Value = If(IsNumeric(txt_Numero.Text), CObj(txt_Numero.Text), DBNull.Value)
                .Fields("DS_COMPLEMENTO").Value = Valor_Campo(txt_Complemento.Text)
                .Fields("DS_BAIRRO").Value = Valor_Campo(txt_Bairro.Text)
                .Fields("CD_CIDADE").Value = If(IsNumeric(txt_Cidade.Text), CObj(txt_Cidade.Text), DBNull.Value)
                .Fields("CD_ATIVIDADE_FEDERAL").Value = If(IsNumeric(txt_Atividade.Text), CObj(txt_Atividade.Text), DBNull.Value)
                .Fields("NR_DDD").Value = Valor_Campo(txt_DDD.Text)
                .Fields("NR_TELEFONE").Value = Valor_Campo(txt_Telefone.Text)
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
                .Close()
            End With
            ' Busca_Identity supplies the new code only after Update. Once lbl_Cod is numeric, a
            ' second save updates this row instead of inserting another.
            If Novo Then
                lbl_Cod.Text = Busca_Identity("TBL_ENTIDADES")
                txt_Codigo.Text = lbl_Cod.Text
                btn_Veiculos.Enabled = True
            End If
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Transportador_Load(sender As Object, e As EventArgs) Handles Me.Load
        Limpar()
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        ' Clearing empties lbl_Cod, so the next save inserts a new carrier.
        Limpar()
        txt_Entidade.Focus()
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Localizar runs right after the search returns. It acts only if Codigo_Pesquisado
            ' then holds a nonzero number.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEntidades, Me.Name, False, False)
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        ' Equal texts mean the typed code is the one already loaded, so nothing happens. A numeric
        ' code triggers a lookup, and blank clears the screen. Any other text is left alone.
        If txt_Codigo.Text = lbl_Cod.Text Then Exit Sub
        If IsNumeric(txt_Codigo.Text) Then
            Codigo_Pesquisado = CLng(txt_Codigo.Text)
            Localizar()
        ElseIf Trim(txt_Codigo.Text) = "" Then
            Limpar()
        End If
    End Sub

    Private Sub txt_Cidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade.Validating
        ' The label is emptied first so a stale city name never remains. A non-numeric code ends
        ' the check with the label empty.
        lbl_Cidade.Text = ""
        If Not IsNumeric(txt_Cidade.Text) Then Exit Sub
        Dim Rs = Executar_Consulta("SELECT DS_CIDADE, DS_UF FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_CIDADE = ?", CLng(txt_Cidade.Text))
        If Rs.EOF Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhuma Cidade Localizada.", ErrorIconAlignment.MiddleLeft)
        Else
            lbl_Cidade.Text = Texto_Campo(Rs, "DS_CIDADE") & "/" & Texto_Campo(Rs, "DS_UF")
            Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
        End If
        Rs.Close()
    End Sub

    Private Sub txt_Atividade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Atividade.Validating
        ' The code is turned into a Long before joining the condition, so only a number reaches
        ' the query. Non-numeric text leaves the label empty.
        lbl_Atividade.Text = If(IsNumeric(txt_Atividade.Text), Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ATIVIDADE_FEDERAL",
                                "DBO.TBL_ATIVIDADE_FEDERAL", "CD_ATIVIDADE_FEDERAL = " & CLng(txt_Atividade.Text)), "")
    End Sub

    ''' <summary>The CNPJ look-up fills this screen's fields (frmBuscaCNPJReceitaWS, by this form's name).</summary>
    Private Sub btn_Busca_CNPJ_Click(sender As Object, e As EventArgs) Handles btn_Busca_CNPJ.Click
        ' frm_Chamou names this screen before the modal CNPJ look-up opens.
        frm_Chamou = Me.Name
        frmBuscaCNPJReceitaWS.ShowDialog()
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Gravar()
    End Sub

    Private Sub btn_Veiculos_Click(sender As Object, e As EventArgs) Handles btn_Veiculos.Click
        ' Runs only while a numeric code is loaded. It opens the vehicle screen with argument 1.
        If IsNumeric(lbl_Cod.Text) Then Centra_Detalhamento(frm_Transportador_Veiculos_Detalhamento, 1)
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
