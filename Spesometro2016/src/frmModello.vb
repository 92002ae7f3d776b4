' Windows Forms form holding a component container plus TipoModello and TipoDati_A_D_BL_SE
' strings.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmModello
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Private TipoModello As String
    Private TipoDati_A_D_BL_SE As String
End Class
