/*
 * Describes one user account as a protobuf-net message: identity strings, a note, password and
 * salt strings, a supervisor flag, a remaining bad-login count and a disabled flag. All members
 * are optional with a null default, so a partial user encodes only what is set, and a decoded user
 * may lack any of them. The class holds data only: it checks no password and changes no counter
 * itself. Unknown tags are kept in the extension object, so they survive re-encoding.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
    [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"User")]
    [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class User : global::ProtoBuf.IExtensible
    {
        private string _userId;
        [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"userId", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public string UserId
        {
            get { return _userId; }
            set { _userId = value; }
        }
        private string _name;
        [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"name", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public string Name
        {
            get { return _name; }
            set { _name = value; }
        }
        private string _note;
        [global::ProtoBuf.ProtoMember(3, IsRequired = false, Name=@"note", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public string Note
        {
            get { return _note; }
            set { _note = value; }
        }
        /// <summary>
        /// Password and PasswordSalt are ordinary string fields on tags 4 and 5, so whatever text
        /// is assigned goes onto the wire as it is; nothing here derives one from the other.
        /// </summary>
        private string _password;
        [global::ProtoBuf.ProtoMember(4, IsRequired = false, Name=@"password", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public string Password
        {
            get { return _password; }
            set { _password = value; }
        }
        private string _passwordSalt;
        [global::ProtoBuf.ProtoMember(5, IsRequired = false, Name=@"passwordSalt", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public string PasswordSalt
        {
            get { return _passwordSalt; }
            set { _passwordSalt = value; }
        }
        /// <summary>
        /// Null means not sent, which is distinct from false; code deciding on supervisor rights
        /// must pick how it treats null.
        /// </summary>
        private bool? _isSupervisor;
        [global::ProtoBuf.ProtoMember(6, IsRequired = false, Name=@"isSupervisor", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public bool? IsSupervisor
        {
            get { return _isSupervisor; }
            set { _isSupervisor = value; }
        }
        /// <summary>
        /// Written as a plain varint; nothing here stops the count going below zero, and a negative
        /// value is still encoded, taking ten bytes.
        /// </summary>
        private int? _numberOfBadLoginsRemaining;
        [global::ProtoBuf.ProtoMember(7, IsRequired = false, Name=@"numberOfBadLoginsRemaining", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public int? NumberOfBadLoginsRemaining
        {
            get { return _numberOfBadLoginsRemaining; }
            set { _numberOfBadLoginsRemaining = value; }
        }
        /// <summary>
        /// The field and wire name keep the capital D as written; in binary payloads the tag number
        /// 8, not the name, identifies this member.
        /// </summary>
        private bool? _Disabled;
        [global::ProtoBuf.ProtoMember(8, IsRequired = false, Name=@"Disabled", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public bool? Disabled
        {
            get { return _Disabled; }
            set { _Disabled = value; }
        }
        private global::ProtoBuf.IExtension extensionObject;
        global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
        { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
    }
}
