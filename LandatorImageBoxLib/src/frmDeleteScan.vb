''' <summary>
''' Asks whether a scan is to be deleted: ButtonOk answers OK, ButtonCancel Cancel.
''' </summary>
Public Class frmDeleteScan
End Class
