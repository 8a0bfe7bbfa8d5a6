''' <summary>
''' This window is created and shown when the storage-units option is chosen.
''' </summary>
Public Class frmStorage

End Class
