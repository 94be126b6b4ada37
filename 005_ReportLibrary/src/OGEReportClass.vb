''' <summary>OGE's order confirmation: the plain layout of COMELEOReportClass.</summary>
Public Class OGEReportClass
    Inherits COMELEOReportClass
End Class
