// Stand-in for the Xero API SDK (no registry serves it): the authenticator, consumer, mapper, rate
// limiter, settings and exceptions that the Valtatia Xero interface calls, written from its calls.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Threading;

namespace Xero.Api.Infrastructure.Exceptions
{
    /// <summary>A request that the service refused.</summary>
    public class XeroApiException : Exception
    {
        public XeroApiException(string message, Exception innerException = null) : base(message, innerException) { }
    }

    /// <summary>An item sent to the service that lacks what the service requires; the message says what.</summary>
    public class ValidationException : XeroApiException
    {
        public ValidationException(string message) : base(message) { }
    }
}

namespace Xero.Api.Infrastructure.OAuth
{
    /// <summary>The application's consumer key and secret; the in-process service signs nothing, so they are not kept.</summary>
    public class Consumer
    {
        public Consumer(string key, string secret) { }
    }
}

namespace Xero.Api.Example.Applications.Private
{
    /// <summary>A private application's signing certificate, by path and password; the in-process service signs nothing, so they are not kept.</summary>
    public class PrivateAuthenticator
    {
        public PrivateAuthenticator(string certificatePath, string certificatePassword) { }
    }

    /// <summary>The application's settings, read from the appSettings of the program's .config file.</summary>
    public class Settings
    {
        public Settings()
        {
            var appSettings = ConfigurationManager.AppSettings;
            Uri = appSettings["Uri"];
            SigningCertificatePath = appSettings["SigningCertificatePath"];
            SigningCertificatePassword = appSettings["SigningCertificatePassword"];
            Key = appSettings["Key"];
            Secret = appSettings["Secret"];
        }

        public string Uri { get; }
        public string SigningCertificatePath { get; }
        public string SigningCertificatePassword { get; }
        public string Key { get; }
        public string Secret { get; }
    }
}

namespace Xero.Api.Serialization
{
    /// <summary>Maps items to and from the wire; the in-process service takes the items as they are.</summary>
    public class DefaultMapper
    {
    }
}

namespace Xero.Api.Infrastructure.RateLimiter
{
    /// <summary>Keeps a client within the service's limit of 60 requests in any 60 seconds: a request past it waits.</summary>
    public class RateLimiter
    {
        private const int Limit = 60;
        private static readonly TimeSpan Window = TimeSpan.FromSeconds(60);
        private readonly Queue<DateTime> _sent = new Queue<DateTime>();

        internal void WaitForTurn()
        {
            lock (_sent)
            {
                var now = DateTime.UtcNow;
                while (_sent.Count > 0 && now - _sent.Peek() >= Window)
                    _sent.Dequeue();
                if (_sent.Count >= Limit)
                {
                    Thread.Sleep(_sent.Dequeue() + Window - now);
                    now = DateTime.UtcNow;
                }
                _sent.Enqueue(now);
            }
        }
    }
}
