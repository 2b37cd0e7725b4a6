using ValleRo.RenleRo;

namespace ValleRo.RenleRo
{
    /// <summary>
    /// Interface for objects with ToolTips.
    /// </summary>
    public interface ITip
    {
        /// <summary>
        /// ToolTip (informative tip) text for related tree element.
        /// </summary>
        string Tip { get; set; }
    }
}
