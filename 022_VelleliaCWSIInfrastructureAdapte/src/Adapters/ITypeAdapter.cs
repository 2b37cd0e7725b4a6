namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface
{
    public interface ITypeAdapter { }
    public interface ICalibratorAdapter { }
    public interface IResultAdapter { }
    public interface IInstrumentAdapter { }
    public interface IUserAdapter { }
    public interface IDatabaseAdapter { }
    public interface IReferenceAdapter { }
}
namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.Adapters { }
