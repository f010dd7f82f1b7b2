''' <summary>
''' Empty form class; its body declares no fields, methods or handlers.
''' </summary>
Public Class frm_prn1

End Class
