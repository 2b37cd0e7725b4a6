using System.Windows.Forms;

namespace ValleRo.RenleRo
{
    /// <summary>
    /// Interface for tree nodes who don't have images and are able to dynamically create
    /// or disable child nodes, can have names and ToolTips.
    /// </summary>
    public interface INiceTreeNode
    {
        /// <summary>
        /// Gets or sets boolean value indicating whether tree node has child nodes.
        /// </summary>
        bool MayHaveChildren { get; set; }
    }
}
