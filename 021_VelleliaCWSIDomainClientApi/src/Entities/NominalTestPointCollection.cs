/*
 * Names a set of nominal test points and carries an identifier string alongside them. The points
 * themselves travel in order as repeated field 3.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using global::System;
  using global::System.Collections.Generic;
  using global::System.ComponentModel;
  
  [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Protobuf-net", "1.0.0.0")]
  [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"NominalTestPointCollection")]
  public class NominalTestPointCollection : global::ProtoBuf.IExtensible
  {
    /// <summary>
    /// Stored as an opaque string with no format check, and null omits it from the message.
    /// </summary>
    private string _databaseId;
    [global::ProtoBuf.ProtoMemberAttribute(1, IsRequired = false, Name=@"databaseId", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public string DatabaseId
    {
      get { return _databaseId; }
      set { _databaseId = value; }
    }
    private string _name;
    [global::ProtoBuf.ProtoMemberAttribute(2, IsRequired = false, Name = "name", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public string Name
    {
      get { return _name; }
      set { _name = value; }
    }
    /// <summary>
    /// Element order is kept on the wire, so readers see the points in the order they were added.
    /// The list is readonly, so callers must clear it or add to it rather than assign a new one.
    /// </summary>
    private readonly List<Vellelia.CWSI.Domain.ClientApi.Entities.NominalTestPoint> _points = new List<Vellelia.CWSI.Domain.ClientApi.Entities.NominalTestPoint>();
    [global::ProtoBuf.ProtoMemberAttribute(3, Name = "points", DataFormat = global::ProtoBuf.DataFormat.Default)]
    public List<Vellelia.CWSI.Domain.ClientApi.Entities.NominalTestPoint> Points
    {
      get { return _points; }
    }
  
    /// <summary>
    /// Preserves fields this contract does not define.
    /// </summary>
    private global::ProtoBuf.IExtension extensionObject;
    global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
