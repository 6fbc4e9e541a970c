Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' A row of the hospital table: the installation's hospital record.
    ''' </summary>
    Public Class HospitalDto
        Public Property HospitalName As String
        Public Property HospitalAddress1 As String
        Public Property HospitalAddress2 As String
        Public Property HospitalAddress3 As String
        Public Property HospitalAddress4 As String
        ''' <summary>True when the installation serves the hospitals of the multi_hospital table.</summary>
        Public Property CentralHospital As Boolean
        Public Property UserWiseOutlet As String
        ''' <summary>Minutes between the alerts control's keep-alive pings.</summary>
        Public Property UserLoginValidityIntervel As Integer
    End Class

    ''' <summary>
    ''' A button that the master page hands to the toolbar control.
    ''' </summary>
    Public Class ToolBarButton
        Public Property ButtonCaption As String
        Public Property ButtonUrl As String
        Public Property ButtonId As String
        Public Property ButtonTooltip As String
    End Class
End Namespace
