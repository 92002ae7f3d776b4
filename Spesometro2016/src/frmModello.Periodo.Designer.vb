Partial Class frmModello
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdEliminaQuadro1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator6 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdEliminaQuadro As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents GridEXExporterQuadro As Janus.Windows.GridEX.Export.GridEXExporter
    Friend WithEvents OfficeFormAdorner1 As Janus.Windows.Ribbon.OfficeFormAdorner
    Friend WithEvents Separator7 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents optPeriodo2 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optPeriodo1 As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents udMese As System.Windows.Forms.DomainUpDown
    Friend WithEvents udTrimestre As System.Windows.Forms.DomainUpDown

End Class
