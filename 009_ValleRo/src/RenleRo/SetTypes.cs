using System;

namespace ValleRo.RenleRo {
  /// <summary>
  /// Serializable, so renumbering members breaks previously serialized data.
  /// </summary>
  [Serializable]
  public enum SetTypes {
    /// <summary>No set type given yet (the set view's designer default).</summary>
    Unknown = -1,
    POS_SET = 0,
    DEV_SET = 1
  }



}
