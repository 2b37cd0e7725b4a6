namespace WelmeRex
{
    using System;

    /// <summary>
    /// One signature row of an event, as GetSignaturesByEventCode reads it.
    /// </summary>
    [Serializable]
    public class SignatureDto
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public DateTime SignatureTime { get; set; }
        public DateTime SignatureTimeUtc { get; set; }
        public bool IsApproved { get; set; }
        public string Status { get; set; }
    }
}
