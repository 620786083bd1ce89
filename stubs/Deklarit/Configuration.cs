// Stand-in for the Deklarit runtime (written from RALBETO's callers): the configuration interfaces
// RALBETO.Configuration and SimpleDataAdapterFactory implement.
namespace Deklarit.Configuration
{
    /// <summary>The data layer's configuration.</summary>
    public interface IDeklaritConfiguration
    {
    }

    public interface IDeklaritConfigurationFactory
    {
        IDeklaritConfiguration IDeklaritConfiguration { get; set; }
    }

    /// <summary>A factory of adapters that also gives transactions and the configuration.</summary>
    public interface IConnectedDataAdapterFactory : Deklarit.Data.IDeklaritTransactionFactory, IDeklaritConfigurationFactory
    {
    }
}
