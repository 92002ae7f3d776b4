''' <summary>
''' Callers update PBar and lblAgg directly; this part adds no behaviour.
''' </summary>
Partial Public Class frmAgg

End Class
