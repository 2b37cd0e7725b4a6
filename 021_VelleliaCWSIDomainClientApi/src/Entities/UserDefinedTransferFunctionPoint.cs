/*
 * Pairs an input Value with an output Value as one point of a transfer function, encoded by
 * protobuf-net on tags 1 and 2. Either may be null, in which case it is left off the wire and
 * decodes as null, so a reader must check both before using the pair.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
    [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"UserDefinedTransferFunctionPoint")]
    [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class UserDefinedTransferFunctionPoint : global::ProtoBuf.IExtensible
    {
        private Value _input;
        [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"input", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public Value Input
        {
            get { return _input; }
            set { _input = value; }
        }
        private Value _output;
        [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"output", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public Value Output
        {
            get { return _output; }
            set { _output = value; }
        }
        private global::ProtoBuf.IExtension extensionObject;
        global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
        { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
    }
}
