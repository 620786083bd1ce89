' Builds a payroll API client on the AustralianPayroll base, configured with certificate-signed
' private authentication, a key/secret consumer, one shared mapper and an optional rate limiter.
' The parameterless constructor reads every value from a Settings object shared by all instances,
' while the other takes them as arguments.
Imports Xero.Api.Infrastructure.RateLimiter
Imports Xero.Api.Core
Imports Xero.Api.Example.Applications.Private
Imports Xero.Api.Infrastructure.OAuth
Imports Xero.Api.Serialization
Imports Xero.Api.Infrastructure.Interfaces
Imports Xero.Api.Infrastructure.Http
Imports Xero.Api.Infrastructure.Exceptions
Imports Xero.Api
Imports Xero.Api.Payroll

Public Class clsXeroAPIPayroll
    Inherits AustralianPayroll
    ''' <summary>
    ''' The same mapper instance is passed twice to the base constructor, filling both of its mapper
    ''' arguments.
    ''' </summary>
    Shared Private ReadOnly m_Mapper As DefaultMapper = New DefaultMapper()
    Shared Private ReadOnly m_ApplicationSettings As New Settings()

    Public Sub New(Optional includeRateLimiter As Boolean = False)
        ' When includeRateLimiter is False, the base receives Nothing in place of a limiter; when
        ' it is True, each call creates its own RateLimiter.
        MyBase.New(m_ApplicationSettings.Uri, New PrivateAuthenticator(m_ApplicationSettings.SigningCertificatePath, m_ApplicationSettings.SigningCertificatePassword), New Consumer(m_ApplicationSettings.Key, m_ApplicationSettings.Secret), Nothing, m_Mapper, m_Mapper, If(includeRateLimiter, New RateLimiter(), Nothing))
    End Sub

    Public Sub New(strXeroBaseURL As String, strXeroSigningCertificate As String, strXeroSigningCertificatePass As String, strXeroDeveloperKey As String, strXeroDeveloperSecret As String, Optional includeRateLimiter As Boolean = False)
        MyBase.New(strXeroBaseURL, New PrivateAuthenticator(strXeroSigningCertificate, strXeroSigningCertificatePass), New Consumer(strXeroDeveloperKey, strXeroDeveloperSecret), Nothing, m_Mapper, m_Mapper, If(includeRateLimiter, New RateLimiter(), Nothing))
    End Sub

End Class
