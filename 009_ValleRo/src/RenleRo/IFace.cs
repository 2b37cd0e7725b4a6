using ValleRo.RenleRo;

namespace ValleRo.RenleRo
{
    /// <summary>
    /// Interface for image-containing objects.
    /// </summary>
    public interface IFace
    {
        /// <summary>
        /// Index of the image related to data instance.
        /// </summary>
        ImageIndexes ImageIndex { get; }
    }
}
