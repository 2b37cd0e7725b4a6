/*
 * Service contract that registers a client and offers signature verification and saving, with the
 * same parameters as the client's request methods.
 */
using ValleRo.RenleRo;
using ValleRo.BxConst;

namespace ValleRo.ElectronicSignature {
    public interface IElectronicSignatureServices {
        void RegisterClient( IElectronicSignatureClient client );
        Signature VerifySignature( ApproveTypes ApproveType, QSignatureTargets signatureParent, string sTargetObj );
        bool SaveSignature( Signature sign, Base targetObject, Base targetObject2 );
    }
}
