namespace DordaLixInterface
{
    /// <summary>
    /// Starts at 1, so the default value 0 is no named member.
    /// </summary>
    public enum ReferenceTypes
    {
        Calibrator = 1,	//for explicit source reference which should not be confused with the measurement instrument
        WeightSet = 2,
        // Read by TeldaBex (011)
        VerificationPump = 3,
        SourceMeasure = 4,
    }
}
