' Stand-in for System.Windows.Forms.DataVisualization.Charting (Mono's copy throws): placeholder, being written.
Namespace System.Windows.Forms.DataVisualization.Charting
    Public Class Chart
        Inherits Control
    End Class
End Namespace
