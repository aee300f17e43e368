using System.Drawing;

namespace ElriNor.UI.Signature
{
    /// <summary>
    /// A signature capture control as MainPanel uses it: whether a signature was taken, its image,
    /// clearing it, and whether the pad takes input.
    /// </summary>
    public interface ISigCapControl
    {
        bool HasSignature { get; }

        bool SigCapPadEnabled { get; set; }

        Image GetImage();

        void ClearTablet();
    }
}
