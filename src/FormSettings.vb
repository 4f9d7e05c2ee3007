''' <summary>
''' Finestra di impostazione dei parametri di comunicazione; i pulsanti OK e Annulla la chiudono
''' con il relativo DialogResult
''' </summary>
''' <remarks></remarks>
Public Class FormSettings

End Class
