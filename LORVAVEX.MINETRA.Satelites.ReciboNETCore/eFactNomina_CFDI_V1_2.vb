''' <summary>
''' Reporte de Crystal del recibo de nomina (CFDI, complemento Nomina 1.2)
''' </summary>
Public Class eFactNomina_CFDI_V1_2
    Inherits Global.CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName As String
        Get
            Return "eFactNomina_CFDI_V1_2.rpt"
        End Get
        Set
        End Set
    End Property
End Class
