' Declares part of a form class with two String fields, a Byte field and a public
' frm_ControleEntrega reference, built by a constructor that only calls InitializeComponent.
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_PesqCME

   Private Usa_Controle_Natureza_Estoque As Byte
   Dim txt_Relatorio As String
   Dim lbl_Relatorio As String
   Public frmControleEntrega As frm_ControleEntrega

   Public Sub New()
      InitializeComponent()
   End Sub

End Class
