' The report classes frmReports names, in the pattern of _CrystalReports.vb: each loads its
' embedded .rpt layout (beside this file), which holds the text objects frmReports sets.

Public Class OperatorsCER
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    ''' <summary>
    ''' The getter returns a fixed layout resource name and the setter discards any value, so the
    ''' name cannot be changed from outside.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "OperatorsCER.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property
End Class

''' <summary>
''' Same pattern as OperatorsCER; only the resource name differs, and it has to match the embedded
''' .rpt file's name for the layout to load.
''' </summary>
Public Class LocationsCER
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "LocationsCER.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property
End Class

''' <summary>
''' The scanned-locations reports come in two classes, by operator ID and by location, each with its
''' own layout file.
''' </summary>
Public Class ScannedLocationsByOPID_CER
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "ScannedLocationsByOPID_CER.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property
End Class

Public Class ScannedLocationsByLocation_CER
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "ScannedLocationsByLocation_CER.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property
End Class

Public Class ScannedRoutes_CER
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "ScannedRoutes_CER.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property
End Class

''' <summary>
''' A new report class follows this shape: inherit ReportClass and override ResourceName with the
''' embedded file's name.
''' </summary>
Public Class AttendanceByRoute_CER
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "AttendanceByRoute_CER.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property
End Class

Public Class RAWTransactions_CER
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            ' Renaming the .rpt resource means changing this string as well, since nothing else
            ' ties the class to the file.
            Return "RAWTransactions_CER.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property
End Class
