namespace ValleRo.BxConst
{
    // Read by QualeRia (013): the SignStatus of a BxSignatureException that closes the
    // application. Talbedex throws it with EN_LoginErrors.UserLocked when the signer is locked.
    public enum SignStatusTypes
    {
        SwitchOffApplication = EN_LoginErrors.UserLocked
    }
}

namespace ValleRo
{
    // Read by QualeRia (013): frmAddNew exits the application on this SignStatus. No login or
    // exit code (LoginStates, BxcExit) uses -1.
    public enum BxeSignStatus
    {
        SignModuleNotInitialized = -1
    }

    // Read by QualeRia (013): bit positions of the user reference mask UserView lists
    // (bit 2^a for the type with value a).
    public enum EnumUserReferenceTypes
    {
        PLANT_NODE = 0,
        POSITION = 1,
        DEVICE = 2,
        PROCEDURE = 3,
        QUERY = 4
    }

    // Read by QualeRia (013): a right passed to Session.ActionAllowed that has no ACTION row in
    // this revision of the database, so it takes the next code after BxConst.ActionCodes' own.
    public enum ActionLimitTypes
    {
        QMSVIEWSIGNATURE = 8
    }
}

namespace ValleRo.BxConst
{
    // Read by QualeRia (013): the action of a switch output offered in FuncView.
    public enum LogicOutputRelaisStatus
    {
        relais_open = 0,
        relais_close = 1
    }

    // Read by QualeRia (013): the quantity of a function's supply entity, beside the
    // ValtaRa.Constants.Quantities codes it is compared with (which end at -23).
    public enum Quantities
    {
        quSupply = -24
    }
}
