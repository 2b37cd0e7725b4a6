/*
 * Holds a user's identity, note, mobile login fields, supervisor and disabled flags, and a
 * remaining bad-login count that fits in a byte, 0 to 255.
 */
namespace DordaLixInterface {
    using System.Xml.Serialization;

    public class User {
        public string Id { get; set; }
        public string Name { get; set; }
        public string Note { get; set; }
        public string MobilePassword { get; set; }
        public string MobilePasswordSalt { get; set; }
        public bool IsMobileSupervisor { get; set; }
        public byte NumberOfBadLoginsRemaining { get; set; }
        public bool Disabled { get; set; }
    }
}
