''' <summary>PROX's order confirmation: the plain layout of COMELEOReportClass.</summary>
Public Class PROXReportClass
    Inherits COMELEOReportClass
End Class
