''' <summary>
''' Backup einrichten: not built yet; frmMain keeps its button hidden.
''' </summary>
Friend Class frmCreateBackup
    Inherits System.Windows.Forms.Form
End Class
