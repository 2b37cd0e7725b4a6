using System.Collections.Generic;
using DordaLixInterface;
using ClientApi = Vellelia.CWSI.Domain.ClientApi.Entities;

namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface
{
    /// <summary>
    /// Maps any object to a type that the factory's mapping engine knows.
    /// </summary>
    public interface ITypeAdapter
    {
        TTarget Adapt<TSource, TTarget>(TSource source);
    }

    /// <summary>
    /// Calibrators as the CWSI server lists and describes them, turned into the common interface's
    /// own types.
    /// </summary>
    public interface ICalibratorAdapter
    {
        CalibratorListItem Adapt(ClientApi.CalibratorInfoCollectionItem calibratorInfoCollectionItem);
        Calibrator Adapt(ClientApi.CalibratorInfo calibratorInfo);
    }

    /// <summary>
    /// Results received from a calibrator, as a list entry or in full.
    /// </summary>
    public interface IResultAdapter
    {
        ResultListItem Adapt(ClientApi.ResultCollectionItem resultCollectionItem);
        Result Adapt(ClientApi.Result result);
    }

    /// <summary>
    /// Instruments in both directions: sent to a calibrator and read back from it.
    /// </summary>
    public interface IInstrumentAdapter
    {
        ClientApi.Instrument Adapt(Instrument instrument);
        Instrument Adapt(ClientApi.Instrument instrument);
    }

    /// <summary>
    /// Users sent to a calibrator.
    /// </summary>
    public interface IUserAdapter
    {
        IEnumerable<ClientApi.User> Adapt(IEnumerable<User> users);
    }

    /// <summary>
    /// The database settings sent to a calibrator.
    /// </summary>
    public interface IDatabaseAdapter
    {
        ClientApi.DatabaseInfo Adapt(Database database);
    }

    /// <summary>
    /// Reference calibrators sent to a calibrator.
    /// </summary>
    public interface IReferenceAdapter
    {
        IEnumerable<ClientApi.Reference> Adapt(IEnumerable<Calibrator> references);
    }
}
