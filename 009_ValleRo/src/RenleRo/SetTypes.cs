using System;

namespace ValleRo.RenleRo {
  /// <summary>
  /// Serializable, so renumbering members breaks previously serialized data.
  /// </summary>
  [Serializable]
  public enum SetTypes {
    POS_SET = 0,
    DEV_SET = 1
  }



}
