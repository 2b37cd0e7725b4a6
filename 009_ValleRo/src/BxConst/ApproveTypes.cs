using System;
using ValtaRa;

namespace ValleRo.BxConst
{
    
    /// <summary>
    /// Approve types.
    /// </summary>
	[Serializable]
	public enum ApproveTypes
	{
		/// <summary>
		/// Regular approve, but with electronic signature being needed
        /// - Approve only (no modifying)
        /// - Signature dialog (automatically)
        /// - Success handler
        /// - Refresh and close if all OK (registered to ApproveOperationSucceeded)
		/// </summary>
		ElectronicSignature = 1,
		
        /// <summary>
		/// Regular approve operation
        /// - Approve only (no modifying)
        /// - Potential extra checks and actions (registered to ApproveOperationSucceeded)
        /// - Success handler
        /// - Refresh and close if all OK (registered to ApproveOperationSucceeded)
        /// - Message
        /// </summary>
		RegularApprove = 2,

		/// <summary>
		/// Saving changed data that needs a signature.
		/// </summary>
		Write = 3,

		// Read by QualeRia (013)
		ACTIVATION = 4,
		VERIFICATION = 5,
		ApproveByDev = 6,
		AccessType_model = 7,
		QC_Approve = 8,
		Peer_Approve = 9,
		NOTIHING = 0,
    }
}
