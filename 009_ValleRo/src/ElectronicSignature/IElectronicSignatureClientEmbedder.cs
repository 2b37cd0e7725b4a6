/*
 * Embedding contract that verifies signatures against one or two target strings and saves
 * signature data for two objects without returning a result.
 */
using ValleRo.RenleRo;
using ValleRo.BxConst;

namespace ValleRo.ElectronicSignature {
    public interface IElectronicSignatureClientEmbedder {
        Signature VerifySignature( ApproveTypes ApproveType, QSignatureTargets signatureParent, string sTargetObj );
        Signature VerifySignature( ApproveTypes ApproveType, QSignatureTargets signatureParent, string sTargetObj, string sTargetObj2 );
        void SaveSignatureData( Signature sign, Base targetObject, Base targetObject2 );        
    }
}
