' Builds a client on XeroCoreApi with the same setup as the payroll client: a PrivateAuthenticator
' built from a signing certificate and its password, a Consumer holding key and secret, one
' mapper, and an optional rate limiter. Settings come either from a Settings object shared by all
' instances or from constructor arguments.
Imports Xero.Api.Infrastructure.RateLimiter
Imports Xero.Api.Core
Imports Xero.Api.Example.Applications.Private
Imports Xero.Api.Infrastructure.OAuth
Imports Xero.Api.Serialization
Imports Xero.Api.Infrastructure.Interfaces
Imports Xero.Api.Infrastructure.Http
Imports Xero.Api.Infrastructure.Exceptions
Imports Xero.Api

Public Class clsXeroApiCore
    Inherits XeroCoreApi
    ''' <summary>
    ''' Shared across instances and passed as both mapper arguments of the base constructor.
    ''' </summary>
    Shared Private ReadOnly m_Mapper As DefaultMapper = New DefaultMapper()
    Shared Private ReadOnly m_ApplicationSettings As New Settings()

    Public Sub New(Optional includeRateLimiter As Boolean = False)
        MyBase.New(m_ApplicationSettings.Uri, New PrivateAuthenticator(m_ApplicationSettings.SigningCertificatePath, m_ApplicationSettings.SigningCertificatePassword), New Consumer(m_ApplicationSettings.Key, m_ApplicationSettings.Secret), Nothing, m_Mapper, m_Mapper, If(includeRateLimiter, New RateLimiter(), Nothing))
    End Sub

    Public Sub New(strXeroBaseURL As String, strXeroSigningCertificate As String, strXeroSigningCertificatePass As String, strXeroDeveloperKey As String, strXeroDeveloperSecret As String, Optional includeRateLimiter As Boolean = False)
        ' The arguments go straight into the authenticator and consumer without being checked
        ' here. A RateLimiter is created only when includeRateLimiter is True.
        MyBase.New(strXeroBaseURL, New PrivateAuthenticator(strXeroSigningCertificate, strXeroSigningCertificatePass), New Consumer(strXeroDeveloperKey, strXeroDeveloperSecret), Nothing, m_Mapper, m_Mapper, If(includeRateLimiter, New RateLimiter(), Nothing))
    End Sub

End Class
