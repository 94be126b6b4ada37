''' <summary>RENVALIA's order confirmation: the plain layout of COMELEOReportClass.</summary>
Public Class RENVALIAReportClass
    Inherits COMELEOReportClass
End Class
