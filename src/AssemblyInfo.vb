Imports System.Configuration

''' <summary>
''' Product details that the master page shows, from Web.config appSettings.
''' </summary>
Public NotInheritable Class AssemblyInfo
    ''' <summary>The product logo's file name under Img/.</summary>
    Public Shared Function GetProductLogo() As String
        Return ConfigurationManager.AppSettings("ProductLogo")
    End Function

    ''' <summary>The licence type, which the footer takes as its CSS class.</summary>
    Public Shared Function GetLicenseType() As String
        Return ConfigurationManager.AppSettings("LicenseType")
    End Function

    ''' <summary>The footer's text.</summary>
    Public Shared Function GetApplicationFooterNote() As String
        Return ConfigurationManager.AppSettings("ApplicationFooterNote")
    End Function
End Class
