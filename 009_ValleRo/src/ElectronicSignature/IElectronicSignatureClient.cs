/*
 * Client contract for asking that a signature be verified for a target, and for saving it against
 * up to two objects.
 */
using ValleRo.BxConst;
using ValleRo.RenleRo;

namespace ValleRo.ElectronicSignature {
    public interface IElectronicSignatureClient {
        Signature RequestVerifySignature( ApproveTypes ApproveType, QSignatureTargets signatureParent, string sTargetObj );
        bool RequestSaveSignature( Signature sign, Base targetObject, Base targetObject2 );        
    }
}
